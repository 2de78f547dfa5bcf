' Drives delivery checking for a sales order. The checked items are staged in a temporary table,
' one copy per user (TMP_PEDIDOS_ITENS_CONTROLE_ENTREGA filtered by Codigo_Usuario), and delivery
' is recorded on TBL_PEDIDOS_ITENS_CONTROLE_ENTREGA. Entering or picking an order runs
' Get_Documento, which seeds the control table with any missing order items and copies the
' undelivered ones into the temporary table. It then reloads both grids. Products can be scanned
' one at a time in txt_Produto, or replayed from a collector text file, to build up
' NR_QUANTIDADE_COLETOR and set X_GERAR. Executa_Entrega writes the selection back and asks for
' confirmation, and Entregar_Produtos stamps user and date on the control rows. The temporary
' table, not the grid, is the source each reload reads, so every change is written to it before
' Carrega_Grid runs again.
Imports ADODB
Imports System.IO
Imports System.Text
Imports System.ComponentModel
Imports Mivorio.FormBase.FormBase

''' <summary>
''' The form holds no business state of its own beyond the flags below. Rows live in the database
''' temporary table and are re-read after every change, so grid contents are always a snapshot of
''' that table for the current user.
''' </summary>
Public Class frm_Pedidos_Conferencia_Entrega

#Region " Variáveis "

    ''' <summary>
    ''' Recordset for the permission lookup. Get_Permissao_Usuario fills it on Load, and it is
    ''' closed in FormClosed when still open.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' DataSet behind dgv_Produtos. It is refilled from the temporary table by Carrega_Grid and
    ''' cleared first so rows never accumulate across reloads.
    ''' </summary>
    Dim Ds_Titulos As New DataSet
    Dim Bs_Titulos As New BindingSource
    Dim Dt_Adapter As OleDb.OleDbDataAdapter

    ''' <summary>
    ''' DataSet behind dgv_Produtos_Entregues, holding rows already marked X_ENTREGUE = 1 for the
    ''' typed order. Carrega_Grid_Entregues clears and refills it.
    ''' </summary>
    Dim Ds_Titulos_Entregue As New DataSet
    Dim Bs_Titulos_Entregue As New BindingSource
    Dim Dt_Adapter_Entregue As OleDb.OleDbDataAdapter

    ''' <summary>
    ''' When True, every scan that matches an order row opens the quantity form, just as the
    ''' btn_Digitar_Quantidade toggle does. It is loaded from the system defaults on Load.
    ''' </summary>
    Dim X_Digitar_Quantidade As Boolean = False
    ''' <summary>
    ''' When True, a product search that finds nothing is repeated with the broader query built by
    ''' GerarSqlPesquisaProduto(False).
    ''' </summary>
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    ''' <summary>
    ''' Set True while a collector file is being imported and reset only by Get_Documento. While
    ''' True, Carrega_Grid does not toggle the loading display and unmatched products are logged to
    ''' tv_Inconsistencias.
    ''' </summary>
    Dim X_Importou_Coletor As Boolean = False
    ''' <summary>
    ''' When True, Entregar_Produtos asks for the delivery date instead of using the server date. It
    ''' is loaded from the billing settings.
    ''' </summary>
    Dim X_Informar_Data_Conferencia As Boolean = False
    Dim Linha_Atual As Integer

    ''' <summary>
    ''' Not referenced by any code in this form.
    ''' </summary>
    Dim Ds_Observacoes As String
    ''' <summary>
    ''' Conference mode, read from the user settings on Load. It enables product scanning and the
    ''' collector columns, and it only lets an item be delivered when its counted quantity equals
    ''' the ordered quantity.
    ''' </summary>
    Dim X_Conferencia As Boolean = False

#End Region

#Region " Procedimentos "

    ''' <summary>
    ''' Takes toolbar and navigator icons from the main form's shared image list by fixed index, so
    ''' these indexes depend on the order of images in frm_Principal.img_Menus.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Digitar_Quantidade.Image = frm_Principal.img_Menus.Images(119)
            btn_Localizar_Arquivo.Image = frm_Principal.img_Menus.Images(130)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Queries the permission view for this form and the current user. If the first row has all
    ''' three of X_INCLUIR, X_EXCLUIR and X_ALTERAR False, it appends " - SOMENTE LEITURA" to the
    ''' window title. Load uses Get_Permissao_Usuario instead.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()

            Dim X_SQL As String = ""
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                X_SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " +
                        "WHERE (DS_NOMEFORM = '" & Me.Name & "') " +
                        "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, X_SQL)

                X_SQL = String.Empty

                ' Reads only the first row of the recordset. With no matching permission row,
                ' Fields access raises and control passes to Trata_Erros.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And
                   TbPermissoes.Fields("X_EXCLUIR").Value = False And
                   TbPermissoes.Fields("X_ALTERAR").Value = False Then

                    Me.Text = Me.Text & " - SOMENTE LEITURA"

                End If
            End With

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Rebinds dgv_Produtos to the user's rows in the temporary table. In conference mode it
    ''' colours each row: green (#D2FAD9) when X_GERAR is set and NR_QUANTIDADE_COLETOR equals
    ''' NR_QUANTIDADE, otherwise MistyRose. For example, ordered 3 and counted 3 with X_GERAR set is
    ''' green, while counted 2 is MistyRose.
    ''' </summary>
    Private Sub Carrega_Grid(Optional ByVal X_Ocultar_Conferido As Boolean = False)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Produtos."
            System.Windows.Forms.Application.DoEvents()

            ' During a collector import this method runs once per scanned unit through
            ' txt_Produto_Validating. Skipping Loading_Inicia/Loading_Fim here leaves the single
            ' loading display started by Importar_Produtos_Coletor in place.
            If X_Importou_Coletor = False Then Call Loading_Inicia()

            ' Clearing before Set_Data_Pesquisa keeps the previous load's rows from being merged
            ' with the new ones.
            Ds_Titulos.Clear()

            ' DS_ORIGEM is a constant 'PD' column so the grid's DS_ORIGEM column has a value to
            ' show. The WHERE on CD_USUARIO keeps other users' staged rows out of this session.
            Call Set_Data_Pesquisa("SELECT CD_ID, CD_PEDIDO, CD_ITEM, CD_ID_ITEM, CD_MATERIAL, CD_USUARIO, CD_IDENTIFICACAO, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, NR_QUANTIDADE_COLETOR, NR_QUANTIDADE_DIFERENCA, VL_UNITARIO, VL_TOTAL, X_GERAR, 'PD' AS DS_ORIGEM FROM DBO.TMP_PEDIDOS_ITENS_CONTROLE_ENTREGA WHERE CD_USUARIO = " & Codigo_Usuario, Ds_Titulos, "DBO.TMP_PEDIDOS_ITENS_CONTROLE_ENTREGA")
            Bs_Titulos.DataSource = Ds_Titulos
            ' The table name passed to Set_Data_Pesquisa is reused as the DataMember, so both
            ' strings must stay identical.
            Bs_Titulos.DataMember = Ds_Titulos.Tables("DBO.TMP_PEDIDOS_ITENS_CONTROLE_ENTREGA").TableName

            nav_Bar.BindingSource = Bs_Titulos
            dgv_Produtos.DataSource = Bs_Titulos

            If X_Conferencia Then
                dgv_Produtos.SelectionMode = DataGridViewSelectionMode.CellSelect

                Dim objectColor As System.Drawing.Color
                objectColor = ColorTranslator.FromHtml("#D2FAD9")

                For Linha As Integer = 0 To dgv_Produtos.RowCount - 1
                    ' X_Ocultar_Conferido forces every row to MistyRose regardless of its counts.
                    ' Callers in this form use the default False.
                    If X_Ocultar_Conferido Then
                        dgv_Produtos.Rows(Linha).DefaultCellStyle.BackColor = Color.MistyRose
                    Else
                        If dgv_Produtos.Rows(Linha).Cells("X_GERAR").Value = True Then

                            If (dgv_Produtos.Rows(Linha).Cells("NR_QUANTIDADE_COLETOR").Value = dgv_Produtos.Rows(Linha).Cells("NR_QUANTIDADE").Value) Then
                                dgv_Produtos.Rows(Linha).DefaultCellStyle.BackColor = objectColor
                            Else
                                dgv_Produtos.Rows(Linha).DefaultCellStyle.BackColor = Color.MistyRose
                            End If

                        Else
                            dgv_Produtos.Rows(Linha).DefaultCellStyle.BackColor = Color.MistyRose
                        End If
                    End If
                Next
            End If

            If X_Importou_Coletor = False Then Call Loading_Fim()

            Dim Sql As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Shows items of the typed order already delivered (X_ENTREGUE = 1). It returns immediately
    ''' when the order box is not numeric, so the grid keeps whatever it showed before.
    ''' </summary>
    Private Sub Carrega_Grid_Entregues()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Produtos Entregue."
            System.Windows.Forms.Application.DoEvents()

            Dim Sql As String = ""

            If IsNumeric(txt_Pedido.Text) = False Then
                Exit Sub
            End If

            Dim X_Filtro_Dinamico As String = ""

            If IsNumeric(txt_Pedido.Text) Then
                ' The filter holds exactly one clause. For order 125 the final WHERE becomes
                ' "X_ENTREGUE = 1 AND (CD_PEDIDO = 125)".
                X_Filtro_Dinamico = X_Filtro_Dinamico & "(CD_PEDIDO = " & txt_Pedido.Text & ")"
            End If

            Call Loading_Inicia()

            Ds_Titulos_Entregue.Clear()

            Sql = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS_CONTROLE_ENTREGA " &
                                          "WHERE X_ENTREGUE = 1 " &
                                          "AND " & X_Filtro_Dinamico

            ' A new adapter is built on every call from the ADODB connection's connection string,
            ' so OleDb and ADODB read the same database.
            Dt_Adapter_Entregue = New OleDb.OleDbDataAdapter(Sql, ConexaoBd.CnBanco.ConnectionString)
            Dt_Adapter_Entregue.Fill(Ds_Titulos_Entregue, "DBO.SEL_PEDIDOS_ITENS_CONTROLE_ENTREGA")

            Bs_Titulos_Entregue.DataSource = Ds_Titulos_Entregue
            Bs_Titulos_Entregue.DataMember = Ds_Titulos_Entregue.Tables("DBO.SEL_PEDIDOS_ITENS_CONTROLE_ENTREGA").TableName
            dgv_Produtos_Entregues.DataSource = Bs_Titulos_Entregue

            Call Loading_Fim()

            Sql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the working set for the order in txt_Pedido. It validates the order number, deletes
    ''' this user's staged rows, and makes sure the control table holds every eligible order item.
    ''' It then copies the items not yet delivered into the temporary table and reloads both grids.
    ''' Entregar_Produtos calls it afterwards, so delivered items drop out of dgv_Produtos.
    ''' </summary>
    Public Sub Get_Documento()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
            System.Windows.Forms.Application.DoEvents()

            ' Resetting here ends import mode, so later scans no longer log inconsistencies and
            ' Carrega_Grid shows its loading display again.
            X_Importou_Coletor = False

            tv_Inconsistencias.Nodes.Clear()
            pn_Inconsistencias.Visible = False

            dgv_Produtos_Entregues.Visible = True
            lab_Produtos_Entregues.Visible = True

            ' Clears any earlier error on txt_Pedido first, so Verifica_ErrorProvider only sees
            ' the result of this check.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Pedido, "", ErrorIconAlignment.MiddleLeft)

            If IsNumeric(txt_Pedido.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Pedido, "O Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", 48 + 0, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim X_Filtro_Dinamico_Disponibilidade As String = ""

            ' Only items with X_FINALIZACAO = 0 and a positive VL_TOTAL are eligible to be seeded
            ' into the control table or staged for delivery.
            X_Filtro_Dinamico_Disponibilidade = "(X_FINALIZACAO = 0) AND (VL_TOTAL > 0)"

            If IsNumeric(txt_Pedido.Text) Then
                X_Filtro_Dinamico_Disponibilidade = X_Filtro_Dinamico_Disponibilidade & " AND (CD_PEDIDO = " & txt_Pedido.Text & ")"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Itens Gravados."
            System.Windows.Forms.Application.DoEvents()

            Dim X_Filtro_Dinamico As String = ""

            If IsNumeric(txt_Pedido.Text) Then
                X_Filtro_Dinamico = X_Filtro_Dinamico & "(CD_PEDIDO = " & txt_Pedido.Text & ")"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            System.Windows.Forms.Application.DoEvents()

            ' Staged rows belong to one user. Deleting them before re-inserting prevents
            ' duplicates when the same or another order is loaded again.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_PEDIDOS_ITENS_CONTROLE_ENTREGA " &
                                       "WHERE CD_USUARIO  = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Controle Entrega - Venda."
            System.Windows.Forms.Application.DoEvents()

            ' First visit for this order: no control rows exist, so every eligible item is
            ' inserted. Each item's CD_ID is stored as CD_ID_ITEM, which is the key used later to
            ' stage, update and deliver it.
            If Busca_Count("TBL_PEDIDOS_ITENS_CONTROLE_ENTREGA", X_Filtro_Dinamico) <= 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens a serem Entregue."
                System.Windows.Forms.Application.DoEvents()

                'CD_ID_ORIGEM = CD_ID
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_CONTROLE_ENTREGA " &
                                            "(CD_PEDIDO, CD_ID_ITEM, CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO,    CD_USUARIO,         DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL)" &
                                            "SELECT                                              CD_PEDIDO, CD_ID,      CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, " & Codigo_Usuario & ", DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL FROM DBO.SEL_PEDIDOS_ITENS WHERE " & X_Filtro_Dinamico_Disponibilidade)

            ElseIf Busca_Count("TBL_PEDIDOS_ITENS_CONTROLE_ENTREGA", X_Filtro_Dinamico) <> Busca_Count("SEL_PEDIDOS_ITENS", X_Filtro_Dinamico) Then

                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens a serem Entregue."
                System.Windows.Forms.Application.DoEvents()

                'CD_ID_ORIGEM = CD_ID
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_CONTROLE_ENTREGA " &
                                            "(CD_PEDIDO, CD_ID_ITEM, CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO,     CD_USUARIO,         DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL)" &
                                            "SELECT                                              CD_PEDIDO, CD_ID,      CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, " & Codigo_Usuario & ", DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL FROM DBO.SEL_PEDIDOS_ITENS WHERE " & X_Filtro_Dinamico_Disponibilidade & " AND CD_ID NOT IN (SELECT CD_ID_ITEM FROM  TBL_PEDIDOS_ITENS_CONTROLE_ENTREGA WHERE CD_PEDIDO = " & txt_Pedido.Text & ")")

            End If

            If IsNumeric(txt_Pedido.Text) Then
                ' Narrows staging to items whose control row is still X_ENTREGUE = 0, so delivered
                ' items never reach the temporary table.
                X_Filtro_Dinamico_Disponibilidade = X_Filtro_Dinamico_Disponibilidade & " AND (CD_ID IN (SELECT CD_ID_ITEM FROM DBO.TBL_PEDIDOS_ITENS_CONTROLE_ENTREGA WHERE X_ENTREGUE = 0 AND " & X_Filtro_Dinamico & "))"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Títulos."
            System.Windows.Forms.Application.DoEvents()

            ' Staged rows start with NR_QUANTIDADE_DIFERENCA equal to NR_QUANTIDADE, meaning
            ' nothing has been counted yet, and with CD_ORIGEM fixed at 0.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_PEDIDOS_ITENS_CONTROLE_ENTREGA " &
                                          "(CD_PEDIDO, CD_ORIGEM, CD_ID_ITEM, CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO,     CD_USUARIO,         DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, NR_QUANTIDADE_DIFERENCA)" &
                                          "SELECT                                              CD_PEDIDO, 0,         CD_ID,      CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, " & Codigo_Usuario & ", DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, NR_QUANTIDADE FROM DBO.SEL_PEDIDOS_ITENS WHERE " & X_Filtro_Dinamico_Disponibilidade)

            Call Carrega_Grid()

            Call Carrega_Grid_Entregues()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the execute button is pressed. It copies the grid's X_GERAR choices into the
    ''' temporary table, reloads, and if anything is selected asks for confirmation before handing
    ''' over to Entregar_Produtos.
    ''' </summary>
    Private Sub Executa_Entrega(Optional ByVal X_Ocultar_Conferido As Boolean = False)
        Try
            If dgv_Produtos.RowCount <= 0 Then
                Exit Sub
            End If

            ' A collector import that reported products not found blocks delivery until the order
            ' is reloaded, because only Get_Documento and a new import clear tv_Inconsistencias.
            If tv_Inconsistencias.Nodes.Count > 0 Then
                MsgBox("EXISTEM INCONSISTÊNCIAS NO ARQUIVO!" & vbNewLine & "O ARQUIVO DO COLETOR POSSUI PRODUTOS QUE NÃO ESTÃO INFORMADOS NA NOTA FISCAL ATUAL!", 48, My.Application.Info.Title)
                Exit Sub
            End If

            Dim X_Entrega As Boolean = False

            If dgv_Produtos.RowCount <= 0 Then
                Exit Sub
            End If

            ' Commits a checkbox edit still in progress, so the X_GERAR values read below include
            ' the user's last click.
            dgv_Produtos.EndEdit()

            Dim cb_Serial As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(Dt_Adapter)
            Dim X_Tabela As DataTable
            X_Tabela = Ds_Titulos.Tables(0).GetChanges

            ' In conference mode the stored X_GERAR is 1 only when the row is ticked and its
            ' counted quantity equals the ordered quantity. A ticked row counted 2 of 3 is saved
            ' as 0 and cannot be delivered.
            If X_Conferencia Then
                dgv_Produtos.SelectionMode = DataGridViewSelectionMode.CellSelect

                Dim objectColor As System.Drawing.Color
                objectColor = ColorTranslator.FromHtml("#D2FAD9")

                For Linha As Integer = 0 To dgv_Produtos.RowCount - 1

                    If X_Ocultar_Conferido Then
                        dgv_Produtos.Rows(Linha).DefaultCellStyle.BackColor = Color.MistyRose
                    Else
                        If dgv_Produtos.Rows(Linha).Cells("X_GERAR").Value = True Then

                            If (dgv_Produtos.Rows(Linha).Cells("NR_QUANTIDADE_COLETOR").Value = dgv_Produtos.Rows(Linha).Cells("NR_QUANTIDADE").Value) Then

                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_PEDIDOS_ITENS_CONTROLE_ENTREGA SET X_GERAR = 1 WHERE CD_ID_ITEM = " & dgv_Produtos.Rows(Linha).Cells("CD_ID_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)

                            Else

                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_PEDIDOS_ITENS_CONTROLE_ENTREGA SET X_GERAR = 0 WHERE CD_ID_ITEM = " & dgv_Produtos.Rows(Linha).Cells("CD_ID_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)

                            End If

                        Else
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_PEDIDOS_ITENS_CONTROLE_ENTREGA SET X_GERAR = 0 WHERE CD_ID_ITEM = " & dgv_Produtos.Rows(Linha).Cells("CD_ID_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                        End If
                    End If
                Next

            Else
                ' Outside conference mode the tick is saved as is. Convert.ToInt32 turns the
                ' Boolean into 1 or 0 for the SQL text.
                For I As Integer = 0 To dgv_Produtos.RowCount - 1
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_PEDIDOS_ITENS_CONTROLE_ENTREGA SET X_GERAR = " & Convert.ToInt32(dgv_Produtos.Rows(I).Cells("X_GERAR").Value) & " WHERE CD_ID_ITEM = " & dgv_Produtos.Rows(I).Cells("CD_ID_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                Next
            End If

            ' Reloading replaces the grid with what was just written, so the selection check below
            ' reads the stored X_GERAR rather than unsaved grid values.
            Call Carrega_Grid()

            Call Carrega_Grid_Entregues()

            For I As Integer = 0 To dgv_Produtos.RowCount - 1
                If dgv_Produtos.Rows(I).Cells("X_GERAR").Value = True Then
                    X_Entrega = True
                End If
            Next

            If X_Entrega = False Then
                Exit Sub
            End If

            ' 36 is the standard MsgBox question icon (32) plus Yes/No buttons (4).
            If MsgBox("Confirmar Entrega do Produtos Selecionados?", 36, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            System.Windows.Forms.SendKeys.Send("{TAB}")

            Call Entregar_Produtos()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Records delivery for every staged row with X_GERAR set. It requires an authorization through
    ''' frm_Autoriza_Credito, picks a delivery date, updates the control table by CD_ID_ITEM, and
    ''' reloads the order. It is Public and checks the selection again on its own.
    ''' </summary>
    Public Sub Entregar_Produtos()
        Try
            If dgv_Produtos.RowCount <= 0 Then
                Exit Sub
            End If

            Dim X_Entrega As Boolean = False
            For I As Integer = 0 To dgv_Produtos.RowCount - 1
                If dgv_Produtos.Rows(I).Cells("X_GERAR").Value = True Then
                    X_Entrega = True
                End If
            Next

            If X_Entrega = False Then
                MsgBox("Nenhum Produto do Cupom foi Selecionado para Entrega.", 48, My.Application.Info.Title)
                Exit Sub
            End If

            ' frm_Chamou is set before the authorization form opens, and the outcome is read
            ' afterwards from the shared X_Autorizou_Credito flag.
            frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

            If X_Autorizou_Credito = False Then
                MsgBox("Entrega não Autorizada!", 48, My.Application.Info.Title)
                Exit Sub
            End If

            Dim DT_ENTREGA As String = ""

            If X_Informar_Data_Conferencia = True Then

                ' The date form's answer comes back through the shared txt_DescCampo. A blank
                ' answer keeps DT_ENTREGA empty so the server date is used below.
                Centra_Pesquisa_Sem_Maximizar(frm_Atualizar_Data)

                If Trim(txt_DescCampo) <> "" Then
                    DT_ENTREGA = txt_DescCampo
                End If

                ' Cleared after reading so the value cannot leak into the early-exit checks in the
                ' Validating handlers, which compare against txt_DescCampo.
                txt_DescCampo = ""

            End If

            ' Any text that is not a valid date, including the empty default, falls back to the
            ' server date from Busca_DataHora_Servidor(1).
            If IsDate(DT_ENTREGA) = False Then
                DT_ENTREGA = Busca_DataHora_Servidor(1)
            End If

            For I As Integer = 0 To dgv_Produtos.RowCount - 1
                If dgv_Produtos.Rows(I).Cells("X_GERAR").Value = True Then

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Entrega do Produto."
                    System.Windows.Forms.Application.DoEvents()

                    ' The date is formatted yyyy-MM-dd and converted with SQL Server style 102, so
                    ' only the day is stored. The update targets the control table by CD_ID_ITEM
                    ' alone, so it applies whichever user staged the row.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS_CONTROLE_ENTREGA SET CD_USUARIO_ENTREGOU = " & Codigo_Usuario & ", DT_ENTREGA = CONVERT(DATETIME, '" & Format(CDate(DT_ENTREGA), "yyyy-MM-dd") & "', 102), X_ENTREGUE = 1 WHERE CD_ID_ITEM = " & dgv_Produtos.Rows(I).Cells("CD_ID_ITEM").Value)

                End If
            Next

            frm_Principal.st_Status.Text = "Pronto."

            MsgBox("ENTREGA DOS PRODUTOS REALIZADA COM SUCESSO!", vbInformation, My.Application.Info.Title)

            ' Rebuilding drops the just-delivered items from dgv_Produtos, because staging only
            ' copies X_ENTREGUE = 0 rows, and lists them in the delivered grid.
            Call Get_Documento()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets header alignment by column name on both grids. Turning AutoGenerateColumns off
    ''' afterwards keeps the designer columns these names refer to when the grids are rebound.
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

            dgv_Produtos.AutoGenerateColumns = False
            dgv_Produtos_Entregues.AutoGenerateColumns = False

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Only updates the status bar. It is called after Shown and after the clear button.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the conference report for the order of the selected grid row.
    ''' frm_Configuracoes_Impressao is opened first, then the report filter is built from that row's
    ''' CD_PEDIDO.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If dgv_Produtos.RowCount <= 0 Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Relatório."
            System.Windows.Forms.Application.DoEvents()

            frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)


            ' CurrentRow must not be Nothing here. The RowCount check above only ensures there are
            ' rows.
            Ds_Formula_Relatorio = "{SEL_PEDIDOS_ITENS_CONTROLE_ENTREGA.CD_PEDIDO} = " & dgv_Produtos.CurrentRow.Cells("CD_PEDIDO").Value
            Centra_Relatorio("rel_Conferencia_Entrega_Pedidos.lay", "CONFERÊNCIA DE ENTREGA.", "Relatório de Conferência de Entrega",,, 0)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region " Formulário "

    Private Sub frm_Pedidos_Conferencia_Entrega_FormClosed(
    ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' A State of 1 is adStateOpen, so only an open recordset is closed before the reference is
        ' dropped.
        If TbPermissoes.State = 1 Then TbPermissoes.Close()
        TbPermissoes = Nothing

        Call Libera_Form(Me)

    End Sub

    ''' <summary>
    ''' Central key router. Toolbar buttons send their configured key through SendKeys, so search,
    ''' table info, print and exit are all handled here.
    ''' </summary>
    Private Sub frm_Pedidos_Conferencia_Entrega_KeyDown(ByVal sender As Object,
    ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            '======================================
            'Pesquisa
            '======================================
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then

                e.Handled = False

                Dim Aba_Selecionada As String = ""

                Aba_Selecionada = tab_Principal.SelectedTab.Text

                ' Search only acts when the products tab is selected, matched by its caption text.
                ' Renaming the tab disables the shortcut.
                If Aba_Selecionada = "Relação de Produtos" Then

                    Call Get_Documento()

                End If

            End If

            '======================================
            'Info. Tabelas
            '======================================
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Informacao_Tabelas(Me, "TMP_PEDIDOS_ITENS_CONTROLE_ENTREGA", "")
                Exit Sub
            End If

            '======================================
            'Imprimir
            '======================================
            If e.KeyCode = Cd_Imprimir And e.Shift = False Then

                e.Handled = False

                Call Relatorio()

                Exit Sub
            End If

            '======================================
            'SAIR
            '======================================
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

    Private Sub frm_Pedidos_Conferencia_Entrega_KeyPress(ByVal sender As Object,
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            Call Enter_Tab(Me, e)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads permissions and settings and then configures conference mode. The three settings
    ''' sources are each read only when they return at least one row, otherwise the field defaults
    ''' stay False.
    ''' </summary>
    Private Sub frm_Pedidos_Conferencia_Entrega_Load(ByVal sender As System.Object,
    ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Linha_Atual = 999

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, nav_Bar)

            Call Alinha_Header()

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Dim DtsAuxiliar As New DataSet

            DtsAuxiliar = Get_Configuracoes_Usuario()

            If DtsAuxiliar.Tables.Count > 0 Then
                If DtsAuxiliar.Tables(0).Rows.Count > 0 Then

                    ' The column value goes through ToString and then VB's implicit
                    ' String-to-Boolean conversion, so "True"/"False" text becomes the Boolean
                    ' flag.
                    X_Conferencia = DtsAuxiliar.Tables(0).Rows(0).Item("X_CONFERENCIA_PRODUTOS_NF_VENDA").ToString()

                End If
            End If

            Dim DtsAuxiliarSet As New DataSet

            DtsAuxiliarSet = Get_Configuracoes_Padrao_Sistema()

            If DtsAuxiliarSet.Tables.Count > 0 Then
                If DtsAuxiliarSet.Tables(0).Rows.Count > 0 Then

                    X_Digitar_Quantidade = DtsAuxiliarSet.Tables(0).Rows(0).Item("X_DIGITAR_QUANTIDADE_CONFERENCIA_PRODUTOS").ToString()
                    X_Pesquisa_Cod_Identificacao_Vinculado = DtsAuxiliarSet.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString()

                End If
            End If

            Dim DtsAuxiliarSetFat As New DataSet

            DtsAuxiliarSetFat = Get_Configuracoes_Faturamento()

            If DtsAuxiliarSetFat.Tables.Count > 0 Then
                If DtsAuxiliarSetFat.Tables(0).Rows.Count > 0 Then

                    X_Informar_Data_Conferencia = DtsAuxiliarSetFat.Tables(0).Rows(0).Item("X_INFORMAR_DATA_CONFERENCIA_ENTREGA").ToString()

                End If
            End If

            ' Conference mode enables product scanning and shows the collector and difference
            ' columns. Otherwise only the manual tick in X_GERAR decides what is delivered.
            If X_Conferencia Then
                lab_Produto.Enabled = True
                lbl_Produto.Enabled = True
                txt_Produto.Enabled = True
                dgv_Produtos.Columns("NR_QUANTIDADE_COLETOR").Visible = True
                dgv_Produtos.Columns("NR_QUANTIDADE_DIFERENCA").Visible = True
            Else
                lab_Produto.Enabled = False
                lbl_Produto.Enabled = False
                txt_Produto.Enabled = False
                dgv_Produtos.Columns("NR_QUANTIDADE_COLETOR").Visible = False
                dgv_Produtos.Columns("NR_QUANTIDADE_DIFERENCA").Visible = False
            End If

            ' The panel starts hidden. txt_Produto_Validating shows it after a scan of a product
            ' that is not on the order.
            pnlConferencia.Visible = False

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

    Private Sub frm_Pedidos_Conferencia_Entrega_Shown(ByVal sender As Object,
    ByVal e As System.EventArgs) Handles MyBase.Shown

        Try
            ' Form settings are applied again after the form is shown, following the call already
            ' made in Load, and the window is then maximized.
            Call Carrega_Configuracoes_Formulario(Me)
            Call Formata_Campos()

            Me.WindowState = FormWindowState.Maximized

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

#End Region

#Region " Botões ToolStrip "

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object,
    ByVal e As System.EventArgs) Handles btn_Pesquisar.Click

        Try
            ' Sends the configured search key wrapped in braces, in SendKeys syntax, so the
            ' KeyDown handler does the work.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object,
    ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(ByVal sender As System.Object,
    ByVal e As System.EventArgs) Handles btn_Limpar.Click
        Try
            ' Type_Cast and Formata_Campos reset the controls. The staged rows in the temporary
            ' table are left untouched.
            Call Type_Cast(Me)
            Call Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

    Private Sub btn_Executar_Click(ByVal sender As System.Object,
    ByVal e As System.EventArgs) Handles btn_Executar.Click

        Call Executa_Entrega()

    End Sub

    ''' <summary>
    ''' Ticks every staged row of this user directly in the database, then reloads. In conference
    ''' mode Executa_Entrega still clears the ones whose counts differ.
    ''' </summary>
    Private Sub btn_Todos_Click(ByVal sender As System.Object,
    ByVal e As System.EventArgs) Handles btn_Todos.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            System.Windows.Forms.Application.DoEvents()

            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_PEDIDOS_ITENS_CONTROLE_ENTREGA SET X_GERAR = 1 WHERE CD_USUARIO = " & Codigo_Usuario)

            Call Carrega_Grid()

            Call Carrega_Grid_Entregues()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Unticks every staged row of this user, then reloads both grids.
    ''' </summary>
    Private Sub btn_Nenhum_Click(ByVal sender As System.Object,
    ByVal e As System.EventArgs) Handles btn_Nenhum.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            System.Windows.Forms.Application.DoEvents()

            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_PEDIDOS_ITENS_CONTROLE_ENTREGA SET X_GERAR = 0 WHERE CD_USUARIO = " & Codigo_Usuario)

            Call Carrega_Grid()

            Call Carrega_Grid_Entregues()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub
#End Region

#Region " Pedido "

    Private Sub txt_Pedido_GotFocus(ByVal sender As Object,
    ByVal e As System.EventArgs) Handles txt_Pedido.GotFocus
        Call ComFocus(Me, txt_Pedido, "Código do Pedido.")
    End Sub

    Private Sub txt_Pedido_LostFocus(ByVal sender As Object,
    ByVal e As System.EventArgs) Handles txt_Pedido.LostFocus
        Call SemFocus(Me, txt_Pedido)
    End Sub

    Private Sub txt_Pedido_KeyPress(ByVal sender As Object,
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Pedido.KeyPress

        ' Each typed character goes through Numeros, which hands back the character code to use,
        ' so the order box only accepts what that filter allows.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Pedido_KeyDown(ByVal sender As Object,
    ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Pedido.KeyDown

        Try
            ' The lookup key opens the same order search as btn_Pedido.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Pedido_Click(sender, e)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the typed order and, when it exists, shows the client and rebuilds the working set
    ''' through Get_Documento. A missing order sets e.Cancel so focus stays in the box.
    ''' </summary>
    Private Sub txt_Pedido_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Pedido.Validating
        Try
            If txt_Pedido.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Pedido, "Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                lbl_Pedido.Text = ""
                Exit Sub
            End If

            ' When the text equals the shared txt_DescCampo value, the lookup and rebuild are
            ' skipped.
            If txt_Pedido.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Pedido.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Documento."
                System.Windows.Forms.Application.DoEvents()

                Dim TBL_TEMP As New ADODB.Recordset
                Dim X_Sql As String = ""

                With TBL_TEMP
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    X_Sql = "SELECT DS_CLIENTE, 0 AS CD_ORIGEM FROM DBO.SEL_PEDIDOS WHERE CD_PEDIDO = " & txt_Pedido.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TBL_TEMP, X_Sql)
                    X_Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Pedido, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' CD_ORIGEM is the constant 0 from the query, so Me.Tag always becomes 0
                        ' for a found order.
                        Me.Tag = TBL_TEMP.Fields("CD_ORIGEM").Value

                        lbl_Pedido.Text = TBL_TEMP.Fields("DS_CLIENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Pedido, "", ErrorIconAlignment.MiddleLeft)

                        Call Get_Documento()

                    End If

                    .Close()

                    TBL_TEMP = Nothing

                End With

            Else

                lbl_Pedido.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Pedido,
                              "Número do Documento é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

    Private Sub btn_Pedido_Click(ByVal sender As System.Object,
    ByVal e As System.EventArgs) Handles btn_Pedido.Click

        Try
            frm_Nome = Me.Name

            ' Get_Documento runs after the search form closes whether or not an order was picked.
            ' It then validates txt_Pedido and stops with an error when the box is not numeric.
            Centra_Pesquisa(frm_PesqPedidos, "", False, False)

            Call Get_Documento()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
            Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object,
    ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

#End Region

#Region " Grid "

    ''' <summary>
    ''' Reloads the delivered grid for the typed order on any click. It does not filter by the
    ''' clicked row.
    ''' </summary>
    Private Sub dgv_Produtos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Produtos.Click

        If dgv_Produtos.Rows.Count > 0 Then

            Call Carrega_Grid_Entregues()

        End If
    End Sub

#End Region

#Region " Produto "

    Private Sub txt_Produto_GotFocus(ByVal sender As Object,
    ByVal e As System.EventArgs) Handles txt_Produto.GotFocus

        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object,
    ByVal e As System.EventArgs) Handles txt_Produto.LostFocus

        Call SemFocus(Me, txt_Produto)
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object,
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress

        ' Letras filters each typed character, with its second argument set to True.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    ''' <summary>
    ''' Builds the product search query. Numeric text also matches CD_MATERIAL directly, and any
    ''' text matches barcode or identification code with single quotes doubled. The broader second
    ''' pass appends the Get_Materiais_Codigo_Identificacao condition inside the same OR group.
    ''' </summary>
    Private Function GerarSqlPesquisaProduto(ByVal consultaInicial As Boolean) As String
        Dim produtoEhNumero = IsNumeric(txt_Produto.Text)
        Dim produtoSql As String = Replace(txt_Produto.Text, "'", "''")

        Dim sql As New StringBuilder

        sql.AppendLine("SELECT CD_MATERIAL, DS_MATERIAL, NR_INDICE_CALCULO_QUANTIDADE_PESO ")

        sql.AppendLine("FROM DBO.SEL_MATERIAIS")
        sql.AppendLine($"WHERE ({If(produtoEhNumero, $"CD_MATERIAL = {txt_Produto.Text} OR ", "")} CD_CODBARRA = '{produtoSql}' ")
        sql.AppendLine($"OR CD_IDENTIFICACAO = '{produtoSql}' {If(consultaInicial, "", Get_Materiais_Codigo_Identificacao(txt_Produto.Text))})")
        sql.AppendLine("AND (X_ATIVO = 1)")
        ' CD_FILIAL_MATERIAL is a semicolon-separated branch list or NULL. With Codigo_Filial 2,
        ' "2", "2;5", "5;2" and "1;2;3" match through the four patterns, while NULL means the
        ' product is available everywhere.
        sql.AppendLine($"AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '{Codigo_Filial}' OR CD_FILIAL_MATERIAL LIKE '%;{Codigo_Filial}' OR CD_FILIAL_MATERIAL LIKE '{Codigo_Filial};%' OR CD_FILIAL_MATERIAL LIKE '%;{Codigo_Filial};%')")

        Return sql.ToString()
    End Function

    ''' <summary>
    ''' Handles one scan. It finds the product, asks for or assumes a quantity, and adds it to
    ''' NR_QUANTIDADE_COLETOR of a staged row with the same CD_MATERIAL, setting X_GERAR. It then
    ''' reloads the grid. Importar_Produtos_Coletor calls it once per unit, so its messages, pickers
    ''' and inconsistency logging also run during imports.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            If txt_Produto.Text = txt_DescCampo Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
            System.Windows.Forms.Application.DoEvents()

            Dim TBL_TEMP As New ADODB.Recordset

            Dim X_Sql As String = ""

            With TBL_TEMP
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TBL_TEMP, GerarSqlPesquisaProduto(True))

                ' The linked-code search is tried only when the plain search found nothing. The
                ' recordset is closed first so it can be reopened with the new query.
                If X_Pesquisa_Cod_Identificacao_Vinculado Then
                    If .RecordCount = 0 Then
                        If .State = ObjectStateEnum.adStateOpen Then
                            .Close()
                        End If

                        Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TBL_TEMP, GerarSqlPesquisaProduto(False))
                    End If
                End If

                If .RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)

                    ' During an import, the first miss adds a header line and a blank line before
                    ' the product line. Later misses only add the product line and a blank line.
                    If X_Importou_Coletor Then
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
                    ' Cancelling keeps focus in txt_Produto after the text has been cleared for
                    ' the next scan.
                    e.Cancel = True

                Else

                    Dim cdProduto As Long = 0

                    ' Several matches open the material picker. The chosen code is expected back
                    ' in txt_Produto.Text, and the recordset is positioned on it so the weight
                    ' index comes from that product. It falls back to the first row when the code
                    ' is not found.
                    If .RecordCount > 1 Then
                        frm_Nome = "frm_Pedidos_Conferencia_Entrega"
                        Centra_Pesquisa_Sem_Maximizar(frm_PesqMateriais)
                        cdProduto = txt_Produto.Text
                        .Find("CD_MATERIAL = " & cdProduto)
                        If .EOF Then .MoveFirst()
                    Else
                        txt_Produto.Text = .Fields("CD_MATERIAL").Value
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        cdProduto = .Fields("CD_MATERIAL").Value
                    End If

                    ' A positive weight index scales the quantity. For example, with index 0.5 one
                    ' scan adds 0.5. Zero leaves the quantity as entered.
                    Dim N_Indice_Peso As String = CDbl(.Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value)

                    Dim X_Produto_Anterior As Boolean = False
                    Dim Linha As Integer = 0
                    Dim Linha_Encontrada As Integer = 0

                    ' Scans the grid for the first row with the product's material. Rows the
                    ' material does not match leave X_Produto_Anterior False.
                    For Linha_Itens = 0 To dgv_Produtos.RowCount - 1
                        Linha = 0
                        If (dgv_Produtos.Rows(Linha_Itens).Cells("CD_MATERIAL").Value = cdProduto) Then
                            X_Produto_Anterior = True

                            ' Each scan counts one unit unless the quantity form is opened and
                            ' changes lbl_NrQuantidade.
                            lbl_NrQuantidade.Text = 1

                            If (X_Digitar_Quantidade) Or (btn_Digitar_Quantidade.Checked = True) Then
                                frm_Chamou = Me.Name
                                Centra_Pesquisa_Sem_Maximizar(frm_Conferencias_Produtos_Quantidades)
                            End If

                            If IsNumeric(lbl_NrQuantidade.Text) = False Then
                                lbl_NrQuantidade.Text = 0
                            End If

                            ' Quantities of zero or less, and over 99999, are rejected. The
                            ' recordset is closed before leaving, and nothing is written.
                            If lbl_NrQuantidade.Text <= 0 Then
                                MsgBox("Quantidade deve ser Maior que Zero!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                If txt_Produto.Enabled Then txt_Produto.Focus()
                                .Close()
                                Exit Sub
                            End If

                            If lbl_NrQuantidade.Text > 99999 Then
                                MsgBox("Quantidade Máxima Permitida: 99.999,00", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                If txt_Produto.Enabled Then txt_Produto.Focus()
                                .Close()
                                Exit Sub
                            End If

                            If N_Indice_Peso > 0 Then
                                lbl_NrQuantidade.Text = N_Indice_Peso * lbl_NrQuantidade.Text
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                            System.Windows.Forms.Application.DoEvents()

                            If dgv_Produtos.Rows(Linha_Itens).Cells("CD_MATERIAL").Value = cdProduto Then
                                ' When the first matching row is already fully counted, the search
                                ' moves on to other rows of the same material. With two rows of 2
                                ' units each, the first counted 2 and the second 0, the scan goes
                                ' to the second row. If all are full, Linha_Encontrada ends on the
                                ' last matching row, which then counts above its ordered quantity.
                                If dgv_Produtos.Rows(Linha_Itens).Cells("NR_QUANTIDADE").Value =
                                    dgv_Produtos.Rows(Linha_Itens).Cells("NR_QUANTIDADE_COLETOR").Value Then
                                    For I = 0 To dgv_Produtos.Rows.Count - 1
                                        If dgv_Produtos.Rows(I).Cells("CD_MATERIAL").Value = cdProduto Then
                                            Linha = 1

                                            If Linha > 0 Then
                                                If dgv_Produtos.Rows(I).Cells("NR_QUANTIDADE").Value <>
                                                    dgv_Produtos.Rows(I).Cells("NR_QUANTIDADE_COLETOR").Value Then
                                                    Linha_Encontrada = I
                                                    Exit For
                                                End If
                                            End If

                                            Linha_Encontrada = I
                                        End If
                                    Next

                                    If Linha <= 0 Then
                                        Continue For
                                    End If

                                    ' The quantity is converted through CDbl and its decimal comma
                                    ' swapped for a dot, so 0,5 reaches SQL as 0.5. The update is
                                    ' narrowed to user, material and the chosen CD_ID_ITEM so only
                                    ' one staged row changes.
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_PEDIDOS_ITENS_CONTROLE_ENTREGA SET X_GERAR = 1, NR_QUANTIDADE_COLETOR = NR_QUANTIDADE_COLETOR + " & Replace(CDbl(lbl_NrQuantidade.Text), ",", ".") & " WHERE CD_MATERIAL = " & cdProduto & " AND CD_USUARIO = " & Codigo_Usuario & " AND CD_ID_ITEM = " & dgv_Produtos.Rows(Linha_Encontrada).Cells("CD_ID_ITEM").Value)

                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Quantidade Diferença."
                                    System.Windows.Forms.Application.DoEvents()

                                    ' The difference is recomputed in SQL from the stored values,
                                    ' so it stays NR_QUANTIDADE minus NR_QUANTIDADE_COLETOR even
                                    ' when it goes negative.
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_PEDIDOS_ITENS_CONTROLE_ENTREGA SET NR_QUANTIDADE_DIFERENCA = NR_QUANTIDADE - NR_QUANTIDADE_COLETOR WHERE CD_MATERIAL = " & cdProduto & " AND CD_USUARIO = " & Codigo_Usuario & " AND CD_ID_ITEM = " & dgv_Produtos.Rows(Linha_Encontrada).Cells("CD_ID_ITEM").Value)

                                    Exit For

                                Else

                                    ' The first matching row still has room, so the scan is added
                                    ' to it directly.
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_PEDIDOS_ITENS_CONTROLE_ENTREGA SET X_GERAR = 1, NR_QUANTIDADE_COLETOR = NR_QUANTIDADE_COLETOR + " & Replace(CDbl(lbl_NrQuantidade.Text), ",", ".") & " WHERE CD_MATERIAL = " & cdProduto & " AND CD_USUARIO = " & Codigo_Usuario & " AND CD_ID_ITEM = " & dgv_Produtos.Rows(Linha_Itens).Cells("CD_ID_ITEM").Value)

                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Quantidade Diferença."
                                    System.Windows.Forms.Application.DoEvents()

                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_PEDIDOS_ITENS_CONTROLE_ENTREGA SET NR_QUANTIDADE_DIFERENCA = NR_QUANTIDADE - NR_QUANTIDADE_COLETOR WHERE CD_MATERIAL = " & cdProduto & " AND CD_USUARIO = " & Codigo_Usuario & " AND CD_ID_ITEM = " & dgv_Produtos.Rows(Linha_Itens).Cells("CD_ID_ITEM").Value)

                                    Exit For

                                End If
                            End If
                        End If

                        If Linha > 0 Then
                            Exit For
                        End If
                    Next

                    If X_Importou_Coletor Then

                        frm_Principal.st_Status.Text = "Aguarde... Verificando se Produto Existe na Conferência."
                        System.Windows.Forms.Application.DoEvents()

                        ' During an import, a product that exists in the catalogue but has no
                        ' staged row for this user is also logged as an inconsistency. That later
                        ' blocks Executa_Entrega.
                        If Busca_Count("TMP_PEDIDOS_ITENS_CONTROLE_ENTREGA", "CD_USUARIO = " & Codigo_Usuario & " AND CD_MATERIAL = " & cdProduto) <= 0 Then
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

                    ' A product that is not on the order locks txt_Produto and shows
                    ' pnlConferencia. btnHabilitarProduto re-enables scanning.
                    If X_Produto_Anterior = False Then
                        pnlConferencia.Visible = True
                        txt_Produto.Enabled = False
                        lbl_Produto.Text = String.Empty
                    End If

                    ' The grid is reloaded so the new counts and row colours show at once.
                    Call Carrega_Grid()

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    txt_Produto.Text = ""
                    txt_Produto.Focus()
                End If

                .Close()

                TBL_TEMP = Nothing

            End With

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

    Private Sub btn_Localizar_Arquivo_Click(ByVal sender As System.Object,
    ByVal e As System.EventArgs) Handles btn_Localizar_Arquivo.Click

        Try

            Dim MyOpenFileDialog As New OpenFileDialog 'a classe desta janela está no namespace System.Windows.Forms

            MyOpenFileDialog.Title = "Selecione o Arquivo" 'nome dado a janela

            ' The dialog opens in the collector folder and lists files matching *.txt*.
            MyOpenFileDialog.InitialDirectory = "C:\Coletor" 'a pasta default

            MyOpenFileDialog.Filter = "Arquivo Coletor (*.txt*) |*.txt*" 'as extensões que serão vistas no combo tipo do Windows

            If MyOpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Call Importar_Produtos_Coletor(MyOpenFileDialog.FileName)

            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
            Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Replays a collector file as scans. Each line gives a product code and a quantity, and
    ''' txt_Produto_Validating is called once per unit. Afterwards the inconsistency panel replaces
    ''' the delivered grid when any problem was logged. X_Importou_Coletor stays True after the
    ''' import until Get_Documento runs again.
    ''' </summary>
    Private Sub Importar_Produtos_Coletor(ByVal Ds_Arquivo As String)
        Try

            If File.Exists(Ds_Arquivo) = False Then
                MsgBox("Arquivo de Importação da Contagem não Localizado!", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Conferência do Arquivo?", 36, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' One loading display covers the whole import, since Carrega_Grid skips its own while
            ' X_Importou_Coletor is True.
            Loading_Inicia()


            ' Inconsistencies from a previous import are cleared so only this file's problems are
            ' reported.
            tv_Inconsistencias.Nodes.Clear()
            pn_Inconsistencias.Visible = False

            X_Importou_Coletor = True

            Dim cd_Produto As String = ""
            Dim qt_Itens As String = ""

            Dim objReader As StreamReader = System.IO.File.OpenText(Ds_Arquivo)
          Try
            Dim txt_Arquivo As String = objReader.ReadLine()

            ' One shared CancelEventArgs is passed to every replayed validation. Its Cancel result
            ' is not checked, so a missing product does not stop the import.
            Dim ev As New System.ComponentModel.CancelEventArgs

            Do While (Not txt_Arquivo Is Nothing)

                ' Comma format is "code,quantity" with a dot decimal. The dot is swapped for a
                ' comma before CDbl, so "7891,2.0" reads as code 7891 and quantity 2.
                If (txt_Arquivo.Contains(",")) Then

                    Dim arSplit() As String = Split(txt_Arquivo, ",")

                    cd_Produto = arSplit(0)
                    qt_Itens = arSplit(1)

                    qt_Itens = Replace(qt_Itens, ".", ",")
                    qt_Itens = CDbl(qt_Itens)

                Else
                    ' Fixed-width format: the first 4 characters hold the quantity, with spaces
                    ' removed, and the next 13 hold the product code. A line starting "   3" is
                    ' counted as 3 units.
                    qt_Itens = Replace(Mid(txt_Arquivo, 1, 4), " ", "")
                    cd_Produto = Mid(txt_Arquivo, 5, 13)

                End If

                ' A quantity of 3 makes three validation calls, each adding one unit or the scaled
                ' weight amount. A quantity of 0 makes none.
                For I As Long = 0 To qt_Itens - 1
                    txt_Produto.Text = cd_Produto
                    Call txt_Produto_Validating(Me, ev)
                Next

                ' Cleared after each line so the early exit in txt_Produto_Validating, which
                ' compares against txt_DescCampo, does not fire on a stale value for the next
                ' line.
                txt_DescCampo = ""

                txt_Arquivo = objReader.ReadLine()
            Loop

          Finally
            ' The reader is closed in Finally so the file is released even if a line fails to
            ' parse.
            objReader.Close()
          End Try

            ' Inconsistencies take the place of the delivered grid on screen, and Executa_Entrega
            ' refuses to run while any are listed.
            If tv_Inconsistencias.Nodes.Count <= 0 Then
                pn_Inconsistencias.Visible = False
                dgv_Produtos_Entregues.Visible = True
                lab_Produtos_Entregues.Visible = True
            Else
                pn_Inconsistencias.Visible = True
                dgv_Produtos_Entregues.Visible = False
                lab_Produtos_Entregues.Visible = False
            End If

            Call Loading_Fim()
            System.Windows.Forms.Application.DoEvents()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Undoes the lock applied after a product not on the order was scanned. It re-enables
    ''' txt_Produto and hides the warning panel.
    ''' </summary>
    Private Sub btnHabilitarProduto_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHabilitarProduto.LinkClicked
        txt_Produto.Enabled = True
        pnlConferencia.Visible = False
    End Sub

#End Region

End Class
