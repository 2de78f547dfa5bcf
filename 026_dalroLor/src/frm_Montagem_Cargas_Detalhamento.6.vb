' Saves a load from this form: it checks the required fields, asks for confirmation, then inserts
' or updates the TBL_CARGAS row through one client-side ADODB recordset that is reused for every
' write. Next it optionally copies the vehicle and transporter onto orders in TBL_PEDIDOS, and
' adds a TBL_CARGAS_NOTAS_FISCAIS row for each ticked document in dgv_Pesquisa. lbl_Codigo_Carga
' holds the state shared by all steps: it chooses insert or update, and after an insert it is
' filled with the new CD_CARGA that the document rows then reference. The X_Atualiza_ flags decide
' whether orders are touched, and the filter combo decides which grids are reloaded afterwards.
Partial Public Class frm_Montagem_Cargas_Detalhamento
    Inherits System.Windows.Forms.Form

#Region "Procedimentos"

    ''' <summary>
    ''' Everything runs on the UI thread; the Application.DoEvents calls after each status text let
    ''' the status bar repaint during long loops.
    ''' </summary>
    Private Sub Gravar_Carga()

        Dim Rs As ADODB.Recordset = Nothing

        Try
            ' A single non-empty grid is enough to go on; the save is skipped only when both grids
            ' have no rows.
            If dgv_Pesquisa.RowCount <= 0 And dgv_Carga.RowCount <= 0 Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' The checks do not stop at the first failure: each one attaches its message to its
            ' control on the shared ErrorProvider, so every missing field is flagged before the
            ' single test below.
            If Not IsNumeric(txt_Rota.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Rota, "Código da Rota é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtEmissao.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "Data da Carga é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' The vehicle is required only when X_Veiculo_Obrigatorio is True; otherwise an empty
            ' vehicle is stored as NULL further down.
            If X_Veiculo_Obrigatorio = True Then
                If Not IsNumeric(txt_Veiculo.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "Código do Veículo é Obrigatório de Acordo com as Configurações.", ErrorIconAlignment.MiddleLeft)
            End If

            ' If Verifica_ErrorProvider reports a flagged control, nothing is written: the user is
            ' warned and the focus goes to a field in error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Call Formata_Campos()

            If MsgBox("Confirma Gerar Carga?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            Call Loading_Inicia(False)

            Dim X_SQL As String = ""
            Dim I As Integer = 0
            ' One timestamp is read once and written to DT_ATUALIZACAO of the load and of every
            ' document row in this save, so they all carry the same value.
            Dim Dt_Atualizar_Registro As String = Busca_DataHora_Servidor(4)
            Rs = New ADODB.Recordset
            Dim x_gerou As Boolean


            Rs.ActiveConnection = CnBanco
            Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' A non-numeric label means the load has not been saved yet, so a new row is appended;
            ' otherwise the existing row is edited.
            If Not IsNumeric(lbl_Codigo_Carga.Text) Then

                With Rs
                    If .State = 1 Then .Close()
                    ' The CD_CARGA = 0 filter opens the table so that AddNew can append the new
                    ' load row to the recordset.
                    X_SQL = "SELECT * FROM DBO.TBL_CARGAS WHERE (CD_CARGA = 0)"
                    .Open(X_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    X_SQL = String.Empty
                    .AddNew()

                    .Fields("CD_ROTA").Value = txt_Rota.Text
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                    ' CDbl raises for a non-numeric value, which sends control to the Catch and
                    ' ends the save before any document row is written.
                    .Fields("VL_CARGA").Value = CDbl(txt_VlCarga.Text)

                    ' Each optional person or vehicle code is stored only when numeric; blank or
                    ' other text becomes NULL. The same rule is repeated in the update branch.
                    If IsNumeric(txt_Veiculo.Text) Then
                        .Fields("CD_VEICULO").Value = txt_Veiculo.Text
                    Else
                        .Fields("CD_VEICULO").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Responsavel.Text) Then
                        .Fields("CD_RESPONSAVEL").Value = txt_Responsavel.Text
                    Else
                        .Fields("CD_RESPONSAVEL").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Ajudante_Um.Text) Then
                        .Fields("CD_AJUDANTE_UM").Value = txt_Ajudante_Um.Text
                    Else
                        .Fields("CD_AJUDANTE_UM").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Ajudante_Dois.Text) Then
                        .Fields("CD_AJUDANTE_DOIS").Value = txt_Ajudante_Dois.Text
                    Else
                        .Fields("CD_AJUDANTE_DOIS").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Ajudante_Tres.Text) Then
                        .Fields("CD_AJUDANTE_TRES").Value = txt_Ajudante_Tres.Text
                    Else
                        .Fields("CD_AJUDANTE_TRES").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Conferente.Text) Then
                        .Fields("CD_CONFERENTE").Value = txt_Conferente.Text
                    Else
                        .Fields("CD_CONFERENTE").Value = DBNull.Value
                    End If

                    .Fields("DT_ATUALIZACAO").Value = Dt_Atualizar_Registro
                    ' A blank loading date is stored as NULL; any other text goes through CDate,
                    ' which raises if it is not a date.
                    Rs.Fields("DT_CARREGAMENTO").Value = If(txtDtCarregamento.Text <> "", CDate(txtDtCarregamento.Text), DBNull.Value)
                    Rs.Fields("DS_OBS").Value = txtObservacoes.Text
                    ' The status code is kept only when numeric, for example "3" is stored and ""
                    ' becomes NULL.
                    Rs.Fields("CD_STATUS_ORDEM_SERVICO").Value = If(IsNumeric(txtSituacao.Text), txtSituacao.Text, DBNull.Value)
                    .Update()
                    ' CD_CARGA is read back from the saved row; from here on the label is numeric,
                    ' so a later save of this load takes the update branch.
                    lbl_Codigo_Carga.Text = .Fields("CD_CARGA").Value
                End With

            Else

                With Rs
                    If .State = 1 Then .Close()
                    ' The code is concatenated into the SQL; the IsNumeric test above ensures it
                    ' is a number here.
                    X_SQL = "SELECT * FROM DBO.TBL_CARGAS WHERE (CD_CARGA = " & lbl_Codigo_Carga.Text & ")"
                    .Open(X_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    X_SQL = String.Empty

                    ' On update CD_USUARIO is left as it was and only CD_USUARIOAT is replaced, so
                    ' the creator is preserved.
                    .Fields("CD_ROTA").Value = txt_Rota.Text
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                    .Fields("VL_CARGA").Value = CDbl(txt_VlCarga.Text)

                    If IsNumeric(txt_Veiculo.Text) Then
                        .Fields("CD_VEICULO").Value = txt_Veiculo.Text
                    Else
                        .Fields("CD_VEICULO").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Responsavel.Text) Then
                        .Fields("CD_RESPONSAVEL").Value = txt_Responsavel.Text
                    Else
                        .Fields("CD_RESPONSAVEL").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Ajudante_Um.Text) Then
                        .Fields("CD_AJUDANTE_UM").Value = txt_Ajudante_Um.Text
                    Else
                        .Fields("CD_AJUDANTE_UM").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Ajudante_Dois.Text) Then
                        .Fields("CD_AJUDANTE_DOIS").Value = txt_Ajudante_Dois.Text
                    Else
                        .Fields("CD_AJUDANTE_DOIS").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Ajudante_Tres.Text) Then
                        .Fields("CD_AJUDANTE_TRES").Value = txt_Ajudante_Tres.Text
                    Else
                        .Fields("CD_AJUDANTE_TRES").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Conferente.Text) Then
                        .Fields("CD_CONFERENTE").Value = txt_Conferente.Text
                    Else
                        .Fields("CD_CONFERENTE").Value = DBNull.Value
                    End If

                    .Fields("DT_ATUALIZACAO").Value = Dt_Atualizar_Registro
                    ' Unlike the insert branch, the loading date text is passed to the field
                    ' without CDate; blank still becomes NULL.
                    Rs.Fields("DT_CARREGAMENTO").Value = If(txtDtCarregamento.Text = "", DBNull.Value, txtDtCarregamento.Text)
                    Rs.Fields("DS_OBS").Value = txtObservacoes.Text
                    Rs.Fields("CD_STATUS_ORDEM_SERVICO").Value = If(IsNumeric(txtSituacao.Text), txtSituacao.Text, DBNull.Value)
                    .Update()

                End With

            End If

            ' Rows already on the load with CD_ORIGEM = 2 are orders; when the flag is on and a
            ' numeric vehicle is typed, each such order gets the vehicle, keyed by
            ' CD_LANCAMENTO_CARGA. Rows with a NULL origin are skipped.
            If dgv_Carga.RowCount > 0 Then

                For I = 0 To dgv_Carga.RowCount - 1

                    If Not IsDBNull(dgv_Carga.Rows(I).Cells("CD_ORIGEM").Value) Then
                        If dgv_Carga.Rows(I).Cells("CD_ORIGEM").Value = 2 Then
                            If X_Atualiza_Veiculo_Carga_Pedido = True Then
                                If IsNumeric(txt_Veiculo.Text) Then
                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Veículo Pedido: " & dgv_Carga.Rows(I).Cells("CD_LANCAMENTO_CARGA").Value
                                    Application.DoEvents()
                                    CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_VEICULO = " & txt_Veiculo.Text & " WHERE CD_PEDIDO = " & dgv_Carga.Rows(I).Cells("CD_LANCAMENTO_CARGA").Value)
                                End If
                            End If
                        End If
                    End If

                Next

            End If

            ' x_gerou turns True only once a document row is inserted, so a save that changes only
            ' the load header shows no success message and reloads no grids.
            x_gerou = False

            If X_Atualiza_Transportador_Carga_Pedido = True Then
                ' Called before the document loop, which uses Cod_Transportador when writing
                ' transporters onto orders.
                Call Get_Transportador_Veiculos()
            End If

            If dgv_Pesquisa.RowCount > 0 Then
                ' EndEdit commits a pending cell edit, so a checkbox just clicked is seen in
                ' X_INCLUIR below.
                dgv_Pesquisa.EndEdit()
                Dim CB As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter)
                Dim X_Modificados As DataTable
                X_Modificados = Ds_Pesquisa.Tables(0).GetChanges()
                For I = 0 To dgv_Pesquisa.RowCount - 1
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Documento: " & dgv_Pesquisa.Rows(I).Cells("NR_DOCUMENTO").Value
                    Application.DoEvents()
                    ' Only ticked rows are linked to the load; the row is selected while it is
                    ' written and deselected afterwards.
                    If dgv_Pesquisa.Rows(I).Cells("X_INCLUIR").Value = True Then

                        dgv_Pesquisa.Rows.Item(I).Selected = True
                        With Rs
                            If .State = 1 Then .Close()
                            X_SQL = "SELECT * FROM DBO.TBL_CARGAS_NOTAS_FISCAIS WHERE (CD_CARGA = 0)"
                            .Open(X_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                            X_SQL = String.Empty
                            .AddNew()
                            ' The load code comes from the label, which the insert or update above
                            ' has left holding the code of this load.
                            .Fields("CD_CARGA").Value = lbl_Codigo_Carga.Text
                            .Fields("CD_USUARIO").Value = Codigo_Usuario
                            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                            .Fields("CD_LANCAMENTO").Value = dgv_Pesquisa.Rows(I).Cells("CD_LANCAMENTO").Value

                            ' Origin text maps to a code: NFV to 0, NFO to 1, PED to 2. Any other
                            ' text leaves CD_ORIGEM unset, and only PED also updates the order.
                            Select Case dgv_Pesquisa.Rows(I).Cells("DS_ORIGEM").Value

                                Case "NFV"

                                    .Fields("CD_ORIGEM").Value = 0

                                Case "NFO"

                                    .Fields("CD_ORIGEM").Value = 1

                                Case "PED"

                                    .Fields("CD_ORIGEM").Value = 2
                                    If X_Atualiza_Veiculo_Carga_Pedido = True Then
                                        If IsNumeric(txt_Veiculo.Text) Then
                                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Veículo Pedido: " & dgv_Pesquisa.Rows(I).Cells("CD_LANCAMENTO").Value
                                            Application.DoEvents()
                                            CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_VEICULO = " & txt_Veiculo.Text & " WHERE CD_PEDIDO = " & dgv_Pesquisa.Rows(I).Cells("CD_LANCAMENTO").Value)
                                        End If
                                    End If

                                    If X_Atualiza_Transportador_Carga_Pedido = True Then
                                        If IsNumeric(Cod_Transportador) Then
                                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Transportador Pedido: " & dgv_Pesquisa.Rows(I).Cells("CD_LANCAMENTO").Value
                                            Application.DoEvents()
                                            ' The IS NULL condition writes the transporter only
                                            ' onto orders that have none, so an existing
                                            ' transporter is never overwritten.
                                            CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_TRANSPORTADOR = " & Cod_Transportador & " WHERE CD_PEDIDO = " & dgv_Pesquisa.Rows(I).Cells("CD_LANCAMENTO").Value & " AND CD_TRANSPORTADOR IS NULL")
                                        End If
                                    End If

                            End Select

                            ' A numeric sequence is copied, for example 5; blank or text becomes
                            ' NULL.
                            If IsNumeric(dgv_Pesquisa.Rows(I).Cells("NR_SEQUENCIA").Value) Then
                                .Fields("NR_SEQUENCIA").Value = dgv_Pesquisa.Rows(I).Cells("NR_SEQUENCIA").Value
                            Else
                                .Fields("NR_SEQUENCIA").Value = DBNull.Value
                            End If
                            .Fields("DT_ATUALIZACAO").Value = Dt_Atualizar_Registro

                            .Update()
                            x_gerou = True
                        End With

                        dgv_Pesquisa.Rows.Item(I).Selected = False

                    End If
                Next
            End If

            Call Loading_Fim(False)
            If x_gerou = True Then
                MsgBox("Carga Gerada com Sucesso!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                ' With filter 0 or 1 the search is re-run only when ed_NFE is blank; with any
                ' other filter it is re-run whenever the grid has rows. The loads grid is reloaded
                ' in every case.
                Select Case cmb_Filtrar_Dados.SelectedIndex

                    Case 0, 1
                        If Trim(ed_NFE.Text) = "" Then
                            If dgv_Pesquisa.RowCount > 0 Then
                                Call Pesquisar()
                            End If
                        End If

                    Case Else

                        If dgv_Pesquisa.RowCount > 0 Then
                            Call Pesquisar()
                        End If

                End Select
                Call Carrega_Grid_Cargas()
            End If

            ' Independent of whether a row was generated, with filter 0 or 1 a filled ed_NFE is
            ' cleared and focused, ready for the next entry.
            Select Case cmb_Filtrar_Dados.SelectedIndex

                Case 0, 1

                    If Trim(ed_NFE.Text) <> "" Then
                        ed_NFE.Text = ""
                        ed_NFE.Focus()
                    End If

            End Select


            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any error, from validation onward, is passed to Trata_Erros with the method name;
            ' the status text is left as last set.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' Runs on success and failure: an open recordset that is positioned on a row has its
            ' pending edit cancelled, and it is then closed.
            If Rs IsNot Nothing AndAlso Rs.State = 1 Then
                If Not Rs.BOF AndAlso Not Rs.EOF Then Rs.CancelUpdate()
                Rs.Close()
            End If
        End Try

    End Sub

#End Region


End Class
