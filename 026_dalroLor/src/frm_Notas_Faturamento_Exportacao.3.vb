' Reads, creates, updates and deletes export-declaration items of a billing note, all through the
' shared ADODB recordset TbSolicitacaoItens. Localizar loads one item, using the note code in
' frm_Notas_Faturamento.lbl_Cod and the item number in Codigo_Pesquisado. Gravar validates the
' form, writes the row, then sets Codigo_Pesquisado and calls Localizar to reload it. Excluir and
' Cancelar also end in either Localizar or a reset through Novo or Type_Cast. A numeric lbl_ID
' marks a row already saved; any other value means the form holds a new, unsaved entry.
Imports dalroLor.Variaveis
Imports ADODB

Partial Public Class frm_Notas_Faturamento_Exportacao
    Inherits System.Windows.Forms.Form

    Private Sub Alterar()
        Try
            ' Calls Controla_Botoes(3) only while btn_Editar is enabled; otherwise returns without
            ' changing anything.
            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)

            If txt_DtDeclaracao.Enabled = True Then txt_DtDeclaracao.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Cancelar()
        Try
            ' A numeric lbl_ID means a saved row is on screen, so it is re-read from the database,
            ' which drops the unsaved edits. Otherwise the form is simply cleared.
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_ID.Text) = True Then
                ' DefaultButton2 makes "No" the default answer, so pressing Enter does not delete
                ' the row.
                If MsgBox("Confirma Exclusão da Declaração : " & txt_DtDeclaracao.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Loading_Inicia(False)
                ' The row is matched on both note code and item number. CLng throws on non-numeric
                ' text, and the Catch block then reports the error.
                Deleta_Dados("TBL_NOTAS_FATURAMENTO_EXPORTACAO", "(CD_LANCAMENTO = " & CLng(Me.ed_Lancamento.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")")
                ' Linha_Atual is lowered by one for the removed row before Atualiza_Item runs.
                Linha_Atual -= 1
                Atualiza_Item()
            Else
                ' An unsaved entry has nothing to delete, so answering Yes here only falls through
                ' to the reset below.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            Carrega_Grid_Itens()
            ' Passing 2 skips the save prompt in Novo and closes the recordset, so the next Gravar
            ' opens it again.
            Novo(2)
            If txt_DtDeclaracao.Enabled = True Then txt_DtDeclaracao.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Gravar(Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' A Tab keystroke moves focus off the current control before the fields are formatted
            ' and checked.
            SendKeys.Send("{TAB}")

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Each failed check only registers an error on the shared ErrorProvider.
            ' Verifica_ErrorProvider below then decides whether to stop, so every bad field is
            ' flagged in one pass.
            If Trim(txt_NrDeclaracao.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_NrDeclaracao, "Número da Declaração é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Pais.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Pais, "Código do País Sicomex é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If IsDate(txt_DtDeclaracao.Text) = False Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtDeclaracao, "Data da Declaração é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If IsDate(txt_DtAverbacao_Declaracao.Text) = False Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtAverbacao_Declaracao, "Data de Averbação da Declaração é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Comando_Sql As String

            With TbSolicitacaoItens
                ' A closed recordset is opened on a query filtered to CD_LANCAMENTO = 0, which
                ' serves only as a target for AddNew. The options 2, 2 are the ADODB dynamic
                ' cursor and pessimistic lock.
                If .State = 0 Then
                    Comando_Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_EXPORTACAO WHERE (CD_LANCAMENTO = 0)"
                    .Open(Comando_Sql, , 2, 2)
                    Comando_Sql = String.Empty
                End If

                ' For a new entry a blank row is appended and the next item number is taken within
                ' the parent note. For a saved entry, the recordset still sits on the row
                ' Localizar loaded, so the assignments below overwrite that row.
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_FATURAMENTO_EXPORTACAO", "CD_LANCAMENTO = " & CLng(frm_Notas_Faturamento.lbl_Cod.Text))

                End If

                .Fields("CD_LANCAMENTO").Value = ed_Lancamento.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                .Fields("NR_DECLARACAO").Value = txt_NrDeclaracao.Text
                .Fields("CD_PAIS_DESTINO").Value = txt_Pais.Text
                ' Combo positions are stored rather than their text, and Localizar restores them
                ' by index. Reordering the combo items would change what existing rows mean.
                .Fields("NR_TIPO_DOCUMENTO").Value = cmb_Tipo_Documento.SelectedIndex
                .Fields("NR_TIPO_EXPORTACAO").Value = cmb_Tipo_Exportacao.SelectedIndex
                .Fields("DT_DECLARACAO").Value = txt_DtDeclaracao.Text
                .Fields("DT_AVERBACAO_DECLARACAO_EXPORTACAO").Value = txt_DtAverbacao_Declaracao.Text

                .Fields("DS_TIPO_CONHECIMENTO_EMBARQUE").Value = cmb_Tipo_Conhecimento_Embarque.Text
                ' Optional fields left blank are stored as database nulls rather than empty
                ' strings.
                If Trim(txt_DtRegistro_Exportacao.Text) <> "" Then
                    .Fields("DT_REGISTRO_EXPORTACAO").Value = txt_DtRegistro_Exportacao.Text
                Else
                    .Fields("DT_REGISTRO_EXPORTACAO").Value = DBNull.Value
                End If
                If Trim(txt_DtConhecimento_Embarque.Text) <> "" Then
                    .Fields("DT_CONHECIMENTO_EMBARQUE").Value = txt_DtConhecimento_Embarque.Text
                Else
                    .Fields("DT_CONHECIMENTO_EMBARQUE").Value = DBNull.Value
                End If
                If Trim(txt_NrConhecimento_Embarque.Text) <> "" Then
                    .Fields("NR_CONHECIMENTO_EMBARQUE").Value = txt_NrConhecimento_Embarque.Text
                Else
                    .Fields("NR_CONHECIMENTO_EMBARQUE").Value = DBNull.Value
                End If
                If Trim(txt_NrRegistro_Exportacao.Text) <> "" Then
                    .Fields("NR_REGISTRO_EXPORTACAO").Value = txt_NrRegistro_Exportacao.Text
                Else
                    .Fields("NR_REGISTRO_EXPORTACAO").Value = DBNull.Value
                End If
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' CDbl parses the text by the current culture, and its string form has the comma
                ' swapped for a dot. For example, "1.234,50" under a comma-decimal culture gives
                ' 1234.5, then "1234,5", then "1234.5". Blank text makes CDbl throw.
                .Fields("VL_FRETE").Value = Replace(CDbl(txt_VlFrete_NF.Text), ",", ".")
                .Fields("VL_SEGURO").Value = Replace(CDbl(txt_VlSeguro.Text), ",", ".")
                .Fields("VL_MERCADORIAS").Value = Replace(CDbl(txt_VlMercadorias.Text), ",", ".")
                ' A non-numeric currency code is stored as null, and Localizar then leaves the
                ' currency fields untouched.
                If IsNumeric(txt_Moeda.Text) Then
                    .Fields("CD_MOEDA").Value = txt_Moeda.Text
                Else
                    .Fields("CD_MOEDA").Value = DBNull.Value
                End If

                .Fields("VL_COTACAO_MOEDA").Value = Replace(CDbl(txt_VlCotacaoDia.Text), ",", ".")

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row gets its identity from Busca_Identity. Both branches then reload the item
            ' by number, so server-set values such as update time and user logins appear on the
            ' form.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = Funcoes.Busca_Identity("TBL_NOTAS_FATURAMENTO_EXPORTACAO")
                Variaveis.Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Variaveis.Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If

            Carrega_Grid_Itens()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Pending edits are cancelled only when the recordset is open (State 1) and positioned
            ' on a record, so the cleanup cannot itself fail on a closed or empty set.
            If TbSolicitacaoItens.State = 1 AndAlso Not TbSolicitacaoItens.BOF AndAlso Not TbSolicitacaoItens.EOF Then TbSolicitacaoItens.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Localizar()
        Try
            ' Callers must set Codigo_Pesquisado first; without it the method returns before
            ' touching the form.
            If Codigo_Pesquisado = Nothing Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)

            Dim Comando_Sql As String

            With TbSolicitacaoItens
                ' The recordset is shared with Gravar, so it must be closed before it is reopened
                ' on a new query.
                If .State = 1 Then .Close()

                ' The note code comes from the parent form's lbl_Cod rather than from
                ' ed_Lancamento.
                Comando_Sql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_EXPORTACAO WHERE (CD_LANCAMENTO = " & CLng(frm_Notas_Faturamento.lbl_Cod.Text) & ") AND (CD_ITEM = " & CLng(Codigo_Pesquisado) & ")"
                .Open(Comando_Sql, , 2, 2)
                ' Clearing Codigo_Pesquisado right after the query stops a stale value from
                ' triggering a later reload.
                Codigo_Pesquisado = Nothing
                Comando_Sql = String.Empty
                ' When no row matches, the method ends here with the recordset still open and the
                ' form as Type_Cast left it.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Loading_Fim(False)
                    Exit Sub
                Else
                    ' Each value is copied only if it passes its IsNumeric, IsDate or IsDBNull
                    ' check. A null column therefore leaves its control as Type_Cast set it.
                    If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                    If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value

                    If IsNumeric(.Fields("NR_TIPO_EXPORTACAO").Value) Then cmb_Tipo_Exportacao.SelectedIndex = .Fields("NR_TIPO_EXPORTACAO").Value
                    If IsNumeric(.Fields("NR_TIPO_DOCUMENTO").Value) Then cmb_Tipo_Documento.SelectedIndex = TbSolicitacaoItens.Fields("NR_TIPO_DOCUMENTO").Value

                    If IsDBNull(.Fields("NR_DECLARACAO").Value) = False Then txt_NrDeclaracao.Text = .Fields("NR_DECLARACAO").Value
                    If IsDBNull(.Fields("NR_REGISTRO_EXPORTACAO").Value) = False Then txt_NrRegistro_Exportacao.Text = .Fields("NR_REGISTRO_EXPORTACAO").Value
                    If IsDBNull(.Fields("NR_CONHECIMENTO_EMBARQUE").Value) = False Then txt_NrConhecimento_Embarque.Text = .Fields("NR_CONHECIMENTO_EMBARQUE").Value
                    If IsDBNull(.Fields("DS_TIPO_CONHECIMENTO_EMBARQUE").Value) = False Then cmb_Tipo_Conhecimento_Embarque.Text = .Fields("DS_TIPO_CONHECIMENTO_EMBARQUE").Value

                    If IsDBNull(.Fields("CD_PAIS_DESTINO").Value) = False Then txt_Pais.Text = .Fields("CD_PAIS_DESTINO").Value
                    If IsDate(.Fields("DT_DECLARACAO").Value) Then txt_DtDeclaracao.Text = .Fields("DT_DECLARACAO").Value

                    If IsDate(.Fields("DT_REGISTRO_EXPORTACAO").Value) Then txt_DtRegistro_Exportacao.Text = .Fields("DT_REGISTRO_EXPORTACAO").Value
                    If IsDate(.Fields("DT_CONHECIMENTO_EMBARQUE").Value) Then txt_DtConhecimento_Embarque.Text = .Fields("DT_CONHECIMENTO_EMBARQUE").Value
                    If IsDate(.Fields("DT_AVERBACAO_DECLARACAO_EXPORTACAO").Value) Then txt_DtAverbacao_Declaracao.Text = .Fields("DT_AVERBACAO_DECLARACAO_EXPORTACAO").Value

                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    If IsNumeric(.Fields("VL_FRETE").Value) Then txt_VlFrete_NF.Text = .Fields("VL_FRETE").Value
                    If IsNumeric(.Fields("VL_SEGURO").Value) Then txt_VlSeguro.Text = .Fields("VL_SEGURO").Value
                    If IsNumeric(.Fields("VL_MERCADORIAS").Value) Then txt_VlMercadorias.Text = .Fields("VL_MERCADORIAS").Value
                    ' The currency description is copied only together with its code.
                    If IsDBNull(.Fields("CD_MOEDA").Value) = False Then
                        txt_Moeda.Text = .Fields("CD_MOEDA").Value
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                    End If
                    If IsNumeric(.Fields("VL_COTACAO_MOEDA").Value) Then txt_VlCotacaoDia.Text = .Fields("VL_COTACAO_MOEDA").Value
                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' Reached only when a row was found, because the empty case exits above.
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With

            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Novo(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            ' Nothing converts to 0 for a Byte, so both Novo(Nothing) and Novo(0) take this
            ' branch: the button check and the save prompt. Excluir's Novo(2) skips it.
            If Comando = Nothing Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' While btn_Editar is disabled, the user is offered the chance to save before the
                ' form is cleared.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(Nothing)
                        ' If saving left validation errors, the method stops so the typed values
                        ' are not wiped.
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                    End If
                End If
            End If
            If Comando = 2 Then
                ' Closing here makes the next Gravar reopen the recordset on its empty query
                ' before AddNew.
                If TbSolicitacaoItens.State = 1 Then TbSolicitacaoItens.Close()
            End If
            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
