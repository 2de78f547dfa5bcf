' Maintains the service items of an outgoing invoice through ADO recordsets, and shows them in a
' grid with their count and value totals. Loading the form reads the user's rights, sets the
' client-side cursors, loads the invoice, starts a blank item and then computes totals.
' Controla_Botoes moves the screen between the new, editing and shown states and writes a change
' log by comparing field snapshots. Formata_Campos runs after most loads to turn blank fields into
' numbers and recompute the line value. Every key used to filter SQL passes through Codigo_Sql, so
' non-integer text raises an error that the caller's handler reports.
Imports System.Windows.Forms
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento

Partial Public Class frm_Outras_Notas_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Buttons and fields by the user's rights: 1 new service item, 3 editing, 4 record shown (the
    ''' change log is written when a shown record was edited), as the other item screens do.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' With none of the three rights, the screen stays read-only whatever Comando asks for,
            ' and Cancelar is left as it was.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' A user who may add but not change gets the same field mode (1) as
                        ' editing; otherwise the fields stay in the shown-record mode (2).
                        Habilita_Campo(If(TbPermissoes.Fields("X_INCLUIR").Value = True, 1, 2), Me)
                        btn_Salvar.Enabled = (TbPermissoes.Fields("X_INCLUIR").Value = True)
                        btn_Excluir.Enabled = btn_Salvar.Enabled
                        ' Cutting both snapshots to one element makes the Length > 1 test in case
                        ' 4 false on the next showing, so a newly added item writes no change log.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_Servico.Enabled Then txt_Servico.Focus()
                        Call Formata_Campos()
                        Call Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()
                    ' Without X_ALTERAR this case changes nothing. Comando values other than 1, 3
                    ' and 4 also fall through with no effect.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            btn_Excluir.Enabled = (TbPermissoes.Fields("X_EXCLUIR").Value = True)
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        Habilita_Campo(2, Me)
                        btn_Novo.Enabled = (TbPermissoes.Fields("X_INCLUIR").Value = True)
                        btn_Salvar.Enabled = False
                        btn_Editar.Enabled = (TbPermissoes.Fields("X_ALTERAR").Value = True)
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        ' Snapshot of the field values now on screen, compared below with the
                        ' snapshot taken when the record was last shown.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' A log is written only when an earlier snapshot exists, that is, the
                        ' record was shown before and then edited.
                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_EMITIDAS_SERVICOS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        ' The current snapshot becomes the baseline for the next edit of the same
                        ' record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Clears the screen for a new item: 0 from the buttons (offers to save an edit), 2 after a delete (closes the recordset).</summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                ' The N shortcut also reaches here, so the button state is checked again to stop a
                ' new item being started while new items are not allowed.
                If btn_Novo.Enabled = False Then Exit Sub
                ' Edit disabled means the screen is already in new or editing mode, so unsaved
                ' input may be lost and the user is asked first.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If
            If Comando = 2 Then
                ' A State of 1 is an open ADO recordset; it is closed after a delete so the next
                ' load reopens it from scratch.
                If TbNotaEmitidaServicos.State = 1 Then TbNotaEmitidaServicos.Close()
            End If
            Call Type_Cast(Me)
            ' Formatting runs before Controla_Botoes(1), so the cleared fields already hold their
            ' numeric defaults when the new-item state is set.
            Call Formata_Campos()
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ' Tool bar images (indexes of frm_Principal.img_Menus, as the other screens use them).
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Serie.Image = frm_Principal.img_Menus.Images(10)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Totais_Itens()

        Try

            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            Dim mSql As String = ""
            Dim TbAux As ADODB.Recordset

            ' The totals query is built and opened only the first time, while Source is still
            ' empty. Later calls only Requery, so they keep the invoice number captured on that
            ' first open.
            If TbNotaEmitida_Total.Source = "" Then
                TbAux = TbNotaEmitida_Total
                If TbAux.State = ADODB.ObjectStateEnum.adStateOpen Then TbAux.Close()
                ' ISNULL makes an invoice with no items return 0 and 0 rather than null, so the
                ' two total fields always receive a number.
                mSql = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE, ISNULL(SUM(VL_TOTAL),0) AS VL_SERVICOS FROM DBO.TBL_NOTAS_EMITIDAS_SERVICOS WHERE (CD_NOTA = " & Codigo_Sql(ed_Nota.Text) & ")"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbNotaEmitida_Total, mSql)
                mSql = ""
                TbAux = Nothing
            End If

            With TbNotaEmitida_Total
                ' Requery picks up inserts, edits and deletes made since the recordset was opened.
                .Requery()
                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                ed_TotalVl_Servicos.Text = .Fields("VL_SERVICOS").Value
            End With

            ' The grid is reloaded and the fields reformatted after each totals refresh, so the
            ' list and the formatted totals always change together.
            Call Carrega_Grid_Itens()
            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub Formata_Campos()

        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Blank or non-numeric fields get a default (0, or 1 for quantity) first, so the
            ' Format and CDbl calls below never see text they cannot convert.
            If Not IsNumeric(txt_VlUnitario.Text) Then txt_VlUnitario.Text = 0
            If Not IsNumeric(ed_VlTotal.Text) Then ed_VlTotal.Text = 0

            If Not IsNumeric(txt_NrQuantidade.Text) Then txt_NrQuantidade.Text = 1
            If Not IsNumeric(ed_TotalQuantidade.Text) Then ed_TotalQuantidade.Text = 0

            If Not IsNumeric(ed_TotalVl_ISS.Text) Then ed_TotalVl_ISS.Text = 0
            If Not IsNumeric(ed_TotalVl_INSS.Text) Then ed_TotalVl_INSS.Text = 0
            If Not IsNumeric(ed_TotalVl_IRRF.Text) Then ed_TotalVl_IRRF.Text = 0
            If Not IsNumeric(ed_TotalVl_Servicos.Text) Then ed_TotalVl_Servicos.Text = 0
            If Not IsNumeric(ed_TotalVlBase_ISS.Text) Then ed_TotalVlBase_ISS.Text = 0
            If Not IsNumeric(ed_TotalVl_ISSRetido.Text) Then ed_TotalVl_ISSRetido.Text = 0

            ' "Standard" gives two decimals with group separators in the current culture; for
            ' example, 1234.5 becomes 1,234.50 under an en-US culture.
            txt_VlUnitario.Text = Format(txt_VlUnitario.Text, "Standard")
            txt_NrQuantidade.Text = Format(txt_NrQuantidade.Text, "Standard")

            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")

            ed_TotalVl_ISS.Text = Format(ed_TotalVl_ISS.Text, "Standard")
            ed_TotalVl_INSS.Text = Format(ed_TotalVl_INSS.Text, "Standard")
            ed_TotalVl_IRRF.Text = Format(ed_TotalVl_IRRF.Text, "Standard")
            ed_TotalVl_Servicos.Text = Format(ed_TotalVl_Servicos.Text, "Standard")
            ed_TotalVlBase_ISS.Text = Format(ed_TotalVlBase_ISS.Text, "Standard")
            ed_TotalVl_ISSRetido.Text = Format(ed_TotalVl_ISSRetido.Text, "Standard")

            ' The line value is always recomputed as quantity times unit price, so anything typed
            ' into ed_VlTotal is overwritten. For example, 2.00 × 10.50 gives 21.00 after the
            ' formatting on the next line.
            ed_VlTotal.Text = CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario.Text)
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub Carrega_Grid_Itens()

        Try

            Dim mSql As String
            Dim DsGrid As DataSet = New DataSet : Dim BSGrid As BindingSource = New BindingSource

            ' Reads from the view SEL_NOTAS_EMITIDAS_SERVICOS rather than the table, in item
            ' order, so that row positions match the CD_ITEM sequence.
            mSql = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_SERVICOS WHERE (CD_NOTA = " & Codigo_Sql(ed_Nota.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)

            Set_Data_Pesquisa(mSql, DsGrid, "SEL_NOTAS_EMITIDAS_SERVICOS", 0)

            ' Binding goes through a BindingSource over a new DataSet on each call, replacing the
            ' previous grid data entirely.
            BSGrid.DataSource = DsGrid
            BSGrid.DataMember = DsGrid.Tables("SEL_NOTAS_EMITIDAS_SERVICOS").TableName
            dgv_Detalhamento.DataSource = BSGrid

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                ' Linha_Atual and iTopRow hold the row and scroll position to restore after the
                ' reload; a negative Linha_Atual leaves nothing selected.
                If Linha_Atual >= 0 Then
                    ' ClearSelection alone can leave the first row highlighted by the binding, so
                    ' row 0 is deselected before the saved row is selected.
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
                    dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                End If
            End If

            Loading_Fim(False)

            mSql = ""
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub Atualiza_Item()

        Try

            Dim ItemId As Integer = 1
            Dim mSql As String : Dim TbAux As New ADODB.Recordset

            With TbAux
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Items are read in CD_ITEM order and renumbered 1, 2, 3…, closing gaps; for
                ' example, items 1, 3, 4 become 1, 2, 3.
                mSql = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_SERVICOS WHERE (CD_NOTA = " & Codigo_Sql(ed_Nota.Text) & ") ORDER BY CD_ITEM"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, mSql)
                mSql = ""

                If .RecordCount > 0 Then
                    ItemId = 1
                    .MoveFirst()
                    Do While .EOF = False
                        ' Each new number is less than or equal to the old one, and lower numbers
                        ' were already handled in earlier passes, so an item is never given a
                        ' number still held by another item of the same invoice.
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_SERVICOS SET CD_ITEM = " & ItemId & " WHERE (CD_NOTA = " & Codigo_Sql(ed_Nota.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        ItemId += 1
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
            TbAux = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub Alinha_Header()

        Try

            ' The grid must already have at least eight columns; a missing index throws and is
            ' reported through Trata_Erros.
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' With automatic columns turned off, later binding to SEL_NOTAS_EMITIDAS_SERVICOS
            ' fills only the designed columns and does not add one per view field.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub Busca_Natureza()

        Try

            Dim Valor As String = txt_Servico.Text

            ' Non-numeric service text leaves the CME fields as they were, with no query run.
            If Not IsNumeric(Valor) Then Exit Sub

            Dim TbAux As New ADODB.Recordset : Dim mSql As String

            With TbAux
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The CME comes from the subgroup of the material whose code was typed as the
                ' service, by joining material, subgroup and CME tables.
                mSql = "SELECT DBO.TBL_MATERIAIS_SUBGRUPO.CD_CME_DUF, DBO.TBL_CME.DS_CME FROM DBO.TBL_MATERIAIS_SUBGRUPO INNER JOIN DBO.TBL_MATERIAIS ON DBO.TBL_MATERIAIS_SUBGRUPO.CD_SUBGRUPO = DBO.TBL_MATERIAIS.CD_SUBGRUPO INNER JOIN DBO.TBL_CME ON DBO.TBL_MATERIAIS_SUBGRUPO.CD_CME_DUF = DBO.TBL_CME.CD_CME WHERE (DBO.TBL_MATERIAIS.CD_MATERIAL = " & Valor & ")"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, mSql)

                mSql = ""

                If .RecordCount > 0 Then
                    txt_CME.Text = .Fields("CD_CME_DUF").Value
                    lbl_CME.Text = .Fields("DS_CME").Value

                    ' An empty message clears any error icon on txt_CME once a valid CME has been
                    ' filled.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    ' No match clears both fields, so a stale CME from an earlier service does not
                    ' remain.
                    txt_CME.Text = ""
                    lbl_CME.Text = ""
                End If

                .Close()
            End With

            TbAux = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub Get_Vendedor_Cliente()

        Try

            Dim mSql As String : Dim TbAux As New ADODB.Recordset

            With TbAux
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The customer code is read from the open frm_Outras_Notas header form. A
                ' self-join on TBL_ENTIDADES gives the name of that customer's salesperson.
                mSql = "SELECT DBO.TBL_ENTIDADES.CD_ENTIDADE, DBO.TBL_ENTIDADES.CD_VENDEDOR, TBL_ENTIDADES_1.DS_ENTIDADE FROM DBO.TBL_ENTIDADES INNER JOIN DBO.TBL_ENTIDADES AS TBL_ENTIDADES_1 ON DBO.TBL_ENTIDADES.CD_VENDEDOR = TBL_ENTIDADES_1.CD_ENTIDADE WHERE (DBO.TBL_ENTIDADES.CD_ENTIDADE = " & Codigo_Sql(frm_Outras_Notas.txt_Entidade.Text) & ")"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, mSql)
                mSql = ""

                ' When the customer has no linked salesperson, the salesperson fields keep
                ' whatever they held.
                If .RecordCount > 0 Then
                    txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                    lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                End If

                .Close()
            End With

            TbAux = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub Carrega_Configuracoes_Empresa()

        Try

            st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()

            Dim mSql As String : Dim TbParametros As New ADODB.Recordset

            With TbParametros
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                mSql = "SELECT X_NATUREZA_ESTOQUE_USUARIO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbParametros, mSql)
                mSql = ""

                ' If the company row is missing, reading this field throws, and
                ' Usa_Controle_Natureza_Estoque keeps its earlier value.
                If .Fields("X_NATUREZA_ESTOQUE_USUARIO").Value = True Then
                    Usa_Controle_Natureza_Estoque = 1
                Else
                    Usa_Controle_Natureza_Estoque = 0
                End If

                .Close()
            End With

            TbParametros = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub frm_Outras_Notas_Servicos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' The header recordset is passed back to Set_Registro_Bloqueado so the invoice record
            ' can be released when the screen closes.
            Call Procedures.Set_Registro_Bloqueado(True, 0, TbNotaEmitidaCabecalho, Me)

            ' Each shared recordset is closed only if open, since a failure during loading may
            ' have left some unopened.
            With TbNotaEmitidaServicos
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
            End With
            TbNotaEmitidaServicos = Nothing

            With TbNotaEmitida_Total
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
            End With
            TbNotaEmitida_Total = Nothing

            With TbPermissoes
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
            End With
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Outras_Notas_Servicos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            ' Shortcuts act only without Shift; e.Shift is compared with 0, which Visual Basic
            ' treats as False.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                ' Handled stays False, so the key also continues to the focused control's own
                ' handling.
                e.Handled = False
                Call Novo(0)
                If txt_Servico.Enabled = True Then txt_Servico.Focus()

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Servico.Enabled = True Then txt_Servico.Focus()
                ' Focus moves to the service field before Cancelar, so it is set while the field
                ' is still enabled.
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_SERVICOS", "SEL_NOTAS_EMITIDAS_SERVICOS")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Close()

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub frm_Outras_Notas_Servicos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Outras_Notas_Servicos_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            ' Permissions must load first, since Novo(0) → Controla_Botoes reads TbPermissoes and
            ' would fail on a closed recordset.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Alinha_Header()
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Empresa()
            Call Cria_TxtFoco(Me)

            ' The three shared recordsets get the connection and a client-side cursor before
            ' anything opens them; RecordCount and Requery depend on that cursor.
            With TbNotaEmitidaServicos
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbNotaEmitida_Total
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbNotaEmitidaCabecalho
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call CarregaRecordNota()

            ' Novo(0) runs before the header and totals load, so totals are computed after the
            ' blank item fields exist.
            Call Novo(0)

            Call Carrega_Dados_Cabecalho()

            Call Carrega_Totais_Itens()

            Me.WindowState = FormWindowState.Maximized

            ' When opened from a registration screen with a code, that item is located. When the
            ' invoice is saved or invoiced, item 1 is located instead, so the screen opens on an
            ' existing record.
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Call Localizar()
            ElseIf New EStatusLancamento() {EStatusLancamento.NotaSalva,
                            EStatusLancamento.MovimentoFaturado}.Contains(_statusLancamento) Then
                Codigo_Pesquisado = 1
                Call Localizar()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub frm_Outras_Notas_Servicos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    Private Sub frm_Outras_Notas_Servicos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            ' The close check applies only to users allowed to change records. Everyone else
            ' closes without a prompt or an error check.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' Edit disabled means the screen is in new or editing mode, so the user chooses
                ' between saving, discarding and staying; Cancel is the default button.
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case Is = vbCancel
                            e.Cancel = True : Exit Sub
                        Case Is = vbYes
                            Gravar(0)
                        Case Is = vbNo
                            frm_Principal.ErrorProvider.Clear()
                            ' When the main MDI form is closing, this child is disposed at once
                            ' after the user discards changes.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' After a save or discard, or when nothing was being edited, closing is still
                ' blocked while the error provider flags any field on this form.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Produto_Click(sender As System.Object, e As System.EventArgs)
        Try

            frm_Nome = Me.Name
            ' The search form fills txt_Servico, and Busca_Natureza then takes the CME from the
            ' chosen service's subgroup.
            Call Centra_Pesquisa(frm_PesqServicos, "frm_Servicos", False, False)

            Call Busca_Natureza()

            ' When the form's Tag holds "True", the cubic-metre calculation form opens next, and
            ' the fields are reformatted so the line value uses any quantity it set.
            If Me.Tag = "True" Then
                frm_Nome = Me.Name
                Call Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                Call Formata_Campos()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_CME_Click(sender As System.Object, e As System.EventArgs)
        Try

            ' frm_Nome tells the shared CME search which form to return the chosen code to.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Servico_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Servico.GotFocus
        Call ComFocus(Me, txt_Servico, "Código do Serviço.", 0)
    End Sub
    Private Sub txt_Servico_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Servico.LostFocus
        Call SemFocus(Me, txt_Servico, 1)
    End Sub
    Private Sub txt_Servico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Servico.KeyPress
        ' Each typed character is replaced by the code Numeros returns for it, which keeps the
        ' service field to what that filter allows.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Function Codigo_Sql(Valor As String) As String
        ' Leading and trailing spaces and a sign are accepted, and the result is canonical digits:
        ' " 0042 " becomes "42". Empty or non-integer text throws a FormatException, so the
        ' caller's query is never sent.
        Return Long.Parse(Valor, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
