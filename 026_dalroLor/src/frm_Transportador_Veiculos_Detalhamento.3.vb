' Maintains one vehicle record of a carrier in a Windows form, reading and writing through the
' ADODB recordset TbVeiculos, which stays open between calls. The shared value Codigo_Pesquisado
' carries the key into Localizar, which fills the controls and then clears it; Gravar, Cancelar
' and the other entry points set it and call Localizar to redisplay a record. A numeric
' lbl_Cod.Text marks a stored vehicle, and anything else marks a new one that has not been saved
' yet. Before each slow step the status bar text is changed and DoEvents is called, so the message
' repaints before the database work blocks the UI thread.
Imports ADODB

Partial Public Class frm_Transportador_Veiculos_Detalhamento
    Inherits Form

    ''' <summary>
    ''' Enters edit mode only when no invoice row in TBL_NOTAS_EMITIDAS or TBL_NOTAS_FATURAMENTO
    ''' uses this vehicle's code. A new, unsaved vehicle skips both counts because it cannot be
    ''' referenced yet.
    ''' </summary>
    Private Sub Alterar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Notas Vinculadas ao Veículo."
                System.Windows.Forms.Application.DoEvents()

                ' The filter is built by concatenating lbl_Cod.Text, which the IsNumeric test
                ' above guarantees is a number; any nonzero count stops the edit before the
                ' buttons change.
                If Busca_Count("TBL_NOTAS_EMITIDAS", "CD_VEICULO = " & lbl_Cod.Text) <> 0 Then
                    MsgBox("Existem Outras Notas Fiscais Vinculadas ao Veículo Atual!" & vbNewLine &
                           "Impossível Fazer Alterações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
                If Busca_Count("TBL_NOTAS_FATURAMENTO", "CD_VEICULO = " & lbl_Cod.Text) <> 0 Then
                    MsgBox("Existem Notas Fiscais de Vendas Vinculadas ao Veículo Atual!" & vbNewLine &
                           "Impossível Fazer Alterações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            If btn_Editar.Enabled = False Then Exit Sub
            ' Button state 3 is used here for editing, while Localizar passes 4 after loading a
            ' record and Cancelar passes 1 when discarding a new one.
            Controla_Botoes(3)

            If txt_Veiculo.Enabled Then txt_Veiculo.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' For a stored vehicle, unsaved edits are discarded by reloading the record from the database
    ''' through Localizar. For a new one the form is reset with Type_Cast and button state 1
    ''' instead.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Me.Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the stored vehicle, or only discards the unsaved one, after a confirmation in both
    ''' cases. Either way the totals are refreshed and Novo(2) prepares the form again.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                ' DefaultButton2 makes No the default answer, so pressing Enter on the prompt does
                ' not delete.
                If MsgBox("Confirma Exclusão do Veículo : " & txt_Veiculo.Text & "?",
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Loading_Inicia(False)
                ' The key comes from lbl_Cod.Text, which is proven numeric above, so the condition
                ' matches that single vehicle code.
                Deleta_Dados("TBL_ENTIDADES_VEICULOS", "(CD_VEICULO = " & lbl_Cod.Text & ")")

                ' Linha_Atual is lowered by one only when a stored row is actually deleted, not
                ' when an unsaved entry is discarded.
                Linha_Atual = Linha_Atual - 1
            Else
                If MsgBox("Cancelar Cadastro?",
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            Carrega_Totais_Itens()
            Novo(2)

            If txt_Veiculo.Enabled Then txt_Veiculo.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the mandatory fields, then inserts or updates through TbVeiculos and reloads the
    ''' saved record so server-side values show. A failure during the write cancels the pending edit
    ''' in the Catch block.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' The queued TAB moves focus off the current field; the DoEvents call further down
            ' lets it be processed so that field's leave handling runs before the values are read.
            SendKeys.Send("{TAB}")
            ' A blank mileage is saved as 0, as leaving the field makes it.
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            ' All three checks run before the single Verifica_ErrorProvider test, so every missing
            ' field is flagged at once rather than one per attempt.
            If IsNumeric(txt_UFVeiculo.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_UFVeiculo, "Código do Estado/UF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Trim(txt_Veiculo.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "Nome do Veículo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Trim(txt_Placa.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Placa, "Número da Placa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)
            With TbVeiculos
                ' State 0 is adStateClosed. A new form opens the base table rather than the SEL_
                ' view used by Localizar, so AddNew gets an updatable cursor; for a stored vehicle
                ' the recordset opened by Localizar is reused and its current row is edited.
                If .State = 0 Then
                    Dim strSQL As String = "SELECT * FROM DBO.TBL_ENTIDADES_VEICULOS WHERE (CD_VEICULO = 0)"
                    .Open(strSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    strSQL = String.Empty
                End If
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    ' The creating user is written only on insert, while CD_USUARIOAT below is
                    ' overwritten on every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_TRANSPORTADOR").Value = ed_Entidade.Text
                .Fields("DS_VEICULO").Value = txt_Veiculo.Text
                ' CDbl raises on text that is not a number; the Catch block then cancels the
                ' pending AddNew or edit.
                .Fields("NR_QUILOMETRAGEM").Value = CDbl(txt_Quilometragem.Text)
                ' Optional text fields are stored as NULL when blank or whitespace, while the
                ' mandatory ones already checked are written as typed.
                If Trim(txt_NrSerie.Text) <> "" Then
                    .Fields("NR_SERIE").Value = txt_NrSerie.Text
                Else
                    .Fields("NR_SERIE").Value = System.DBNull.Value
                End If
                If Trim(txt_Motorista.Text) <> "" Then
                    .Fields("DS_MOTORISTA").Value = txt_Motorista.Text
                Else
                    .Fields("DS_MOTORISTA").Value = System.DBNull.Value
                End If
                .Fields("NR_PLACA").Value = txt_Placa.Text
                If Trim(txt_ANTT.Text) <> "" Then
                    .Fields("NR_ANTT").Value = txt_ANTT.Text
                Else
                    .Fields("NR_ANTT").Value = System.DBNull.Value
                End If
                .Fields("CD_UF_PLACA").Value = txt_UFVeiculo.Text
                If Trim(txt_Marca.Text) <> "" Then
                    .Fields("DS_MARCA_VEICULO").Value = txt_Marca.Text
                Else
                    .Fields("DS_MARCA_VEICULO").Value = System.DBNull.Value
                End If
                ' Trailer state codes use IsNumeric instead of a blank test, so any non-numeric
                ' entry is stored as NULL rather than rejected.
                If IsNumeric(txt_UFReboque.Text) Then
                    .Fields("CD_UF_PLACA_REBOQUE").Value = txt_UFReboque.Text
                Else
                    .Fields("CD_UF_PLACA_REBOQUE").Value = System.DBNull.Value
                End If
                If Trim(txt_Placa_Reboque.Text) <> "" Then
                    .Fields("NR_PLACA_REBOQUE").Value = txt_Placa_Reboque.Text
                Else
                    .Fields("NR_PLACA_REBOQUE").Value = System.DBNull.Value
                End If
                If Trim(txt_AnttReboque.Text) <> "" Then
                    .Fields("NR_ANTT_REBOQUE").Value = txt_AnttReboque.Text
                Else
                    .Fields("NR_ANTT_REBOQUE").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_UFReboque_Extra.Text) Then
                    .Fields("CD_UF_PLACA_REBOQUE_EXTRA").Value = txt_UFReboque_Extra.Text
                Else
                    .Fields("CD_UF_PLACA_REBOQUE_EXTRA").Value = System.DBNull.Value
                End If
                If Trim(txt_Placa_Reboque_Extra.Text) <> "" Then
                    .Fields("NR_PLACA_REBOQUE_EXTRA").Value = txt_Placa_Reboque_Extra.Text
                Else
                    .Fields("NR_PLACA_REBOQUE_EXTRA").Value = System.DBNull.Value
                End If
                If Trim(txt_AnttReboque_Extra.Text) <> "" Then
                    .Fields("NR_ANTT_REBOQUE_EXTRA").Value = txt_AnttReboque_Extra.Text
                Else
                    .Fields("NR_ANTT_REBOQUE_EXTRA").Value = System.DBNull.Value
                End If
                If Trim(txt_Ano_Fabricacao.Text) <> "" Then
                    .Fields("NR_ANO_FABRICACAO").Value = txt_Ano_Fabricacao.Text
                Else
                    .Fields("NR_ANO_FABRICACAO").Value = System.DBNull.Value
                End If
                If Trim(txt_Ano_Modelo.Text) <> "" Then
                    .Fields("NR_ANO_MODELO").Value = txt_Ano_Modelo.Text
                Else
                    .Fields("NR_ANO_MODELO").Value = System.DBNull.Value
                End If
                If Trim(txt_RENAVAM.Text) <> "" Then
                    .Fields("NR_RENAVAM").Value = txt_RENAVAM.Text
                Else
                    .Fields("NR_RENAVAM").Value = System.DBNull.Value
                End If
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Only a new record needs its key read back; it is placed in lbl_Cod so the reload
            ' below and later saves treat the vehicle as stored.
            If IsNumeric(lbl_Cod.Text) = False Then lbl_Cod.Text = Busca_Identity("TBL_ENTIDADES_VEICULOS")
            Codigo_Pesquisado = lbl_Cod.Text
            ' Localizar closes and reopens TbVeiculos on the view, so the next Gravar on this
            ' record edits that row rather than adding another.
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' CancelUpdate is attempted only on an open recordset positioned on a row, since
            ' calling it when closed or at BOF/EOF would raise inside the handler.
            If TbVeiculos.State = 1 AndAlso Not TbVeiculos.BOF AndAlso Not TbVeiculos.EOF Then TbVeiculos.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing unless Codigo_Pesquisado is set, and clears it once the query is open, so each
    ''' caller must assign a key before every call.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = Nothing Then Exit Sub

            ' Controls are written below only when their column holds a value, so for a NULL
            ' column a control keeps whatever Type_Cast(Me) left in it.
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)
            With TbVeiculos
                ' State 1 is adStateOpen; the previous cursor and its pessimistic lock are
                ' released before the new query opens.
                If .State = 1 Then
                    .Close()
                End If
                Dim strSQL As String = "SELECT * FROM DBO.SEL_ENTIDADES_VEICULOS WHERE (CD_VEICULO = " & Codigo_Pesquisado & ")"
                ' A dynamic cursor with pessimistic locking is kept open after loading so Gravar
                ' can update this same row through it.
                .Open(strSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                Codigo_Pesquisado = Nothing
                strSQL = String.Empty

                ' Numeric columns are tested with IsNumeric and text columns with IsDBNull; for
                ' example a NULL CD_UF_PLACA_REBOQUE leaves txt_UFReboque unchanged.
                If IsNumeric(.Fields("CD_VEICULO").Value) Then
                    lbl_Cod.Text = .Fields("CD_VEICULO").Value
                End If
                If IsNumeric(.Fields("CD_UF_PLACA").Value) Then
                    txt_UFVeiculo.Text = .Fields("CD_UF_PLACA").Value
                End If
                If IsNumeric(.Fields("NR_QUILOMETRAGEM").Value) Then
                    txt_Quilometragem.Text = .Fields("NR_QUILOMETRAGEM").Value
                End If
                If Not IsDBNull(.Fields("DS_VEICULO").Value) Then
                    txt_Veiculo.Text = .Fields("DS_VEICULO").Value
                End If
                If Not IsDBNull(.Fields("NR_PLACA").Value) Then
                    txt_Placa.Text = .Fields("NR_PLACA").Value
                End If
                If Not IsDBNull(.Fields("NR_ANTT").Value) Then
                    txt_ANTT.Text = .Fields("NR_ANTT").Value
                End If
                If Not IsDBNull(.Fields("DS_MARCA_VEICULO").Value) Then
                    txt_Marca.Text = .Fields("DS_MARCA_VEICULO").Value
                End If
                If Not IsDBNull(.Fields("DS_MOTORISTA").Value) Then
                    txt_Motorista.Text = .Fields("DS_MOTORISTA").Value
                End If
                If Not IsDBNull(.Fields("NR_SERIE").Value) Then
                    txt_NrSerie.Text = .Fields("NR_SERIE").Value
                End If
                If IsNumeric(.Fields("CD_UF_PLACA_REBOQUE").Value) Then
                    txt_UFReboque.Text = .Fields("CD_UF_PLACA_REBOQUE").Value
                End If
                If Not IsDBNull(.Fields("NR_PLACA_REBOQUE").Value) Then
                    txt_Placa_Reboque.Text = .Fields("NR_PLACA_REBOQUE").Value
                End If
                If Not IsDBNull(.Fields("NR_ANTT_REBOQUE").Value) Then
                    txt_AnttReboque.Text = .Fields("NR_ANTT_REBOQUE").Value
                End If
                If IsNumeric(.Fields("CD_UF_PLACA_REBOQUE_EXTRA").Value) Then
                    txt_UFReboque_Extra.Text = .Fields("CD_UF_PLACA_REBOQUE_EXTRA").Value
                End If
                If Not IsDBNull(.Fields("NR_PLACA_REBOQUE_EXTRA").Value) Then
                    txt_Placa_Reboque_Extra.Text = .Fields("NR_PLACA_REBOQUE_EXTRA").Value
                End If
                If Not IsDBNull(.Fields("NR_ANTT_REBOQUE_EXTRA").Value) Then
                    txt_AnttReboque_Extra.Text = .Fields("NR_ANTT_REBOQUE_EXTRA").Value
                End If
                If Not IsDBNull(.Fields("NR_ANO_FABRICACAO").Value) Then
                    txt_Ano_Fabricacao.Text = .Fields("NR_ANO_FABRICACAO").Value
                End If
                If Not IsDBNull(.Fields("NR_ANO_MODELO").Value) Then
                    txt_Ano_Modelo.Text = .Fields("NR_ANO_MODELO").Value
                End If
                If Not IsDBNull(.Fields("NR_RENAVAM").Value) Then
                    txt_RENAVAM.Text = .Fields("NR_RENAVAM").Value
                End If
                ' Dates are copied only when IsDate accepts them, using the default date-to-string
                ' conversion of the label.
                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()
                ' Login names and state descriptions are read from the same view row, so no extra
                ' query runs for them.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If
                If Not IsDBNull(.Fields("DS_UF_PLACA").Value) Then
                    lbl_UFVeiculo.Text = .Fields("DS_UF_PLACA").Value
                End If
                If Not IsDBNull(.Fields("DS_UF_PLACA_REBOQUE").Value) Then
                    lbl_UFReboque.Text = .Fields("DS_UF_PLACA_REBOQUE").Value
                End If
                If Not IsDBNull(.Fields("DS_UF_PLACA_REBOQUE_EXTRA").Value) Then
                    lbl_UFReboque_Extra.Text = .Fields("DS_UF_PLACA_REBOQUE_EXTRA").Value
                End If
            End With

            ' After the reload, the text of the focused control is copied into txt_DescCampo.
            If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()
            ' Button state 4 marks a loaded, stored record, the state Alterar and Excluir start
            ' from.
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
