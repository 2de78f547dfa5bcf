' Edits one movement item of a received check: a row of
' TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO tied to the lancamento shown on
' frm_Financeiro_Cheques_Recebidos. Localizar loads a row from the SEL_ view into the controls
' through the shared recordset TbSolicitacaoItens. Gravar writes the controls back through that
' same recordset, either onto the row it already sits on or onto a new one. After each load or
' save, Carrega_Totais_Itens recounts the items and rebinds the grid, and Formata_Campos tidies
' the total fields. Codigo_Pesquisado carries the item key into Localizar and is cleared there,
' and Novo resets the controls and can close the recordset so the next save starts from an empty
' one.
Imports ADODB

Partial Public Class frm_Financeiro_Cheques_Recebidos_Movimentacao
    Inherits System.Windows.Forms.Form

    'Gravar
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' A disabled save button makes the call a no-op, so keyboard shortcuts cannot save
            ' outside the modes that enable it.
            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If

            ' Queues a TAB so focus leaves the control being edited; the DoEvents below lets that
            ' key be handled before any field is read.
            SendKeys.Send("{TAB}")

            'Formata Campos
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            'Validando Dados
            If Not IsNumeric(txt_Conta_Corrente.Text) Then
                ' The checks only mark controls and do not stop here, so every missing field is
                ' flagged in one pass; the decision comes from Verifica_ErrorProvider further
                ' down.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente de Entrada é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Conta_Corrente_Saida.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtLancamento.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "Data de Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The date tested against the closed accounting period depends on the configured
            ' method: 0 uses the header's emission date, any other value uses this item's launch
            ' date. A True result aborts the save before anything is written.
            If Nr_Metodo_Periodo_Contabil = 0 Then
                ' ed_DtEmissao is filled by Carrega_Dados_Cabecalho, so that must have run for
                ' this check to see a real date.
                If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, Codigo_Filial, ed_DtEmissao.Text) = True Then
                    Exit Sub
                End If
            Else
                If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, Codigo_Filial, txt_DtLancamento.Text) = True Then
                    Exit Sub
                End If
            End If

            ' Any control still carrying an error blocks the save, and focus is moved to the first
            ' flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            'Formata Campos
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)

            Dim SQL As String

            ' When closed, the recordset is opened on the base table filtered on CD_LANCAMENTO =
            ' 0, which gives it the table's columns for AddNew without loading the existing items.
            If TbSolicitacaoItens.State = 0 Then
                SQL = "SELECT * FROM DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO WHERE (CD_LANCAMENTO = 0)"
                TbSolicitacaoItens.Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                SQL = String.Empty
            End If

            ' If lbl_ID holds a number, the recordset is expected to be positioned on that row by
            ' an earlier Localizar, and the field writes below overwrite it in place.
            With TbSolicitacaoItens
                'Verificando Se é Atualização ou Inclusão
                If Not IsNumeric(lbl_ID.Text) Then
                    'Adicionando Novo ID
                    .AddNew()
                    ' The creating user is set only on insert; CD_USUARIOAT below is rewritten on
                    ' every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                    'Atualizar o MaxItem para Controle Interno do Mivorio
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO", "CD_LANCAMENTO = " & CLng(frm_Financeiro_Cheques_Recebidos.lbl_Cod.Text))
                End If

                .Fields("CD_LANCAMENTO").Value = ed_Lancamento.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_CONTA_CORRENTE_ENTRADA").Value = txt_Conta_Corrente.Text
                .Fields("CD_CONTA_CORRENTE_SAIDA").Value = txt_Conta_Corrente_Saida.Text

                ' Optional codes are stored as NULL instead of an empty or invalid text, so the
                ' view's joins leave their descriptions empty.
                If IsNumeric(txt_Historico.Text) Then
                    .Fields("CD_HISTORICO").Value = txt_Historico.Text
                Else
                    .Fields("CD_HISTORICO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Linha.Text) Then
                    .Fields("CD_LINHA").Value = txt_Linha.Text
                Else
                    .Fields("CD_LINHA").Value = DBNull.Value
                End If

                If Not Trim(txt_OBS.Text) = vbNullString Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                ' X_BAIXAR stores the combo index directly, so index 0 and 1 are the only values
                ' Localizar can map back into cmb_Baixado.
                .Fields("X_BAIXAR").Value = cmb_Baixado.SelectedIndex
                .Fields("DT_LANCAMENTO").Value = txt_DtLancamento.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' Update sends the new or edited row with the pessimistic lock taken by the
                ' recordset.
                .Update()
            End With

            'Atualizando os Dados no Titulo

            If cmb_Baixado.SelectedIndex = 1 Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Cabeçalho do Lançamento com os dados da baixa."
                Application.DoEvents()

                CnBanco.Execute("UPDATE TBL_FINANCEIRO_CHEQUES_RECEBIDOS SET X_BAIXADO = 1, DT_BAIXA = '" & (Format(CDate(txt_DtLancamento.Text), "yyMMdd")) & "' WHERE CD_LANCAMENTO = " & CLng(ed_Lancamento.Text))
            End If

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row first gets its database identity into lbl_ID. Both branches then reload
            ' the saved item through Localizar so the description labels from the view are filled.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO")
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If

            'Atualiza Os Dados do Grid
            Carrega_Totais_Itens()

            ' When configured, the key mapped to the New command is sent so a fresh item starts
            ' right after saving.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Pending field changes are discarded only when the recordset is open and on a record,
            ' so it is not left in edit mode after a failed save.
            If TbSolicitacaoItens.State = 1 AndAlso Not TbSolicitacaoItens.BOF AndAlso Not TbSolicitacaoItens.EOF Then TbSolicitacaoItens.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    'Gravar

    'Localizar
    Private Sub Localizar()
        Try
            ' Zero means no key was requested, so the call does nothing.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)

            Dim SQL As String

            ' Closing first lets the same recordset be reopened on the view with the new key,
            ' replacing whatever row it held.
            If TbSolicitacaoItens.State = 1 Then
                TbSolicitacaoItens.Close()
            End If

            SQL = "SELECT * FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO WHERE (CD_LANCAMENTO = " & CLng(frm_Financeiro_Cheques_Recebidos.lbl_Cod.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
            TbSolicitacaoItens.Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            ' The key is consumed here, so a later call without a new key returns at the first
            ' check.
            Codigo_Pesquisado = 0
            SQL = String.Empty

            ' With no match the form only resets its buttons and ends the loading indicator; the
            ' controls keep what Type_Cast left.
            If TbSolicitacaoItens.RecordCount <= 0 Then
                Controla_Botoes(4)
                Loading_Fim(False)
                Exit Sub
            End If

            With TbSolicitacaoItens

                ' Each field is copied only when it holds a number, date or non-null value;
                ' otherwise its control is left unchanged.
                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = .Fields("CD_ITEM").Value
                End If

                If IsNumeric(.Fields("CD_CONTA_CORRENTE_ENTRADA").Value) Then
                    txt_Conta_Corrente.Text = .Fields("CD_CONTA_CORRENTE_ENTRADA").Value
                End If

                If IsNumeric(.Fields("CD_CONTA_CORRENTE_SAIDA").Value) Then
                    txt_Conta_Corrente_Saida.Text = .Fields("CD_CONTA_CORRENTE_SAIDA").Value
                End If

                If IsNumeric(.Fields("CD_HISTORICO").Value) Then
                    txt_Historico.Text = .Fields("CD_HISTORICO").Value
                End If

                If IsNumeric(.Fields("CD_LINHA").Value) Then
                    txt_Linha.Text = .Fields("CD_LINHA").Value
                End If

                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                    txt_OBS.Text = .Fields("DS_OBS").Value
                End If

                If IsDate(.Fields("DT_LANCAMENTO").Value) Then
                    txt_DtLancamento.Text = .Fields("DT_LANCAMENTO").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                ' Assumes X_BAIXAR holds 0 or 1, the combo indexes written by Gravar.
                cmb_Baixado.SelectedIndex = Convert.ToInt32(.Fields("X_BAIXAR").Value)

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                'Carregando Relacionamentos

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

                If Not IsDBNull(.Fields("DS_CONTA_CORRENTE_ENTRADA").Value) Then
                    lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE_ENTRADA").Value
                End If

                If Not IsDBNull(.Fields("DS_CONTA_CORRENTE_SAIDA").Value) Then
                    lbl_Conta_Corrente_Saida.Text = .Fields("DS_CONTA_CORRENTE_SAIDA").Value
                End If

                If Not IsDBNull(.Fields("DS_LINHA").Value) Then
                    lbl_Linha.Text = .Fields("DS_LINHA").Value
                End If

                If Not IsDBNull(.Fields("DS_HISTORICO").Value) Then
                    lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                End If

            End With

            ' The header fields are refreshed here because Gravar's period check and the totals
            ' query read ed_DtEmissao and ed_Lancamento.
            Carrega_Dados_Cabecalho()

            'Atualiza Os Dados do Grid
            Carrega_Totais_Itens()
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    'Localizar

    'Novo
    Private Sub Novo(ByVal Comando As Byte)

        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Command 0 is the user action: it needs the New button enabled and, when Edit is
            ' disabled, offers to save the current item first.
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then
                    Exit Sub
                End If

                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            ' Command 2 closes the recordset so the next Gravar reopens it empty and takes the
            ' insert path.
            If Comando = 2 Then
                If TbSolicitacaoItens.State = 1 Then
                    TbSolicitacaoItens.Close()
                End If
            End If

            Type_Cast(Me)

            Formata_Campos()
            Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    'Novo

    'Cabeçalho
    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ' Header data comes from the check form's controls, so that form must be loaded with
            ' the lancamento being edited.
            ed_Lancamento.Text = frm_Financeiro_Cheques_Recebidos.lbl_Cod.Text
            ed_NrDocumento.Text = frm_Financeiro_Cheques_Recebidos.txt_Documento.Text
            lbl_Entidade.Text = frm_Financeiro_Cheques_Recebidos.txt_Entidade.Text

            ' When the header has no valid registration date, the server date is used for the
            ' emission date.
            If IsDate(frm_Financeiro_Cheques_Recebidos.lbl_DtCadastro.Text) Then
                ed_DtEmissao.Text = Format(CDate(frm_Financeiro_Cheques_Recebidos.lbl_DtCadastro.Text), "dd/MM/yyyy")
            Else
                ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
            End If

            ed_Usuario.Text = frm_Financeiro_Cheques_Recebidos.lbl_Usuario.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    'Cabeçalho

    'Totais
    Private Sub Carrega_Totais_Itens()
        Try

            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            'Totalizadores
            Dim SQL As String

            ' The count recordset is built only once, while its Source is empty, so its filter is
            ' fixed to the lancamento current at that first call; later calls rerun the same
            ' statement through Requery.
            If TbSolicitacao_Total.Source = "" Then

                With TbSolicitacao_Total
                    If .State = 1 Then
                        .Close()
                    End If

                    SQL = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE FROM DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ")"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbSolicitacao_Total, SQL)
                    SQL = String.Empty
                End With

            End If

            With TbSolicitacao_Total
                .Requery()

                ' Shows the number of movement rows of the lancamento; Formata_Campos then formats
                ' it.
                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value

            End With

            'Grid Solicitação
            Carrega_Grid_Itens()

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    'Totais

    'Formata Campos
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' A non-numeric total is replaced by 0 so later formatting and arithmetic on it do not
            ' fail.
            If Not IsNumeric(ed_TotalVl_Produtos.Text) Then
                ed_TotalVl_Produtos.Text = 0
            End If

            ' The Standard format adds thousand separators and two decimals, for example 1234
            ' becomes 1,234.00 in an en-US culture.
            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    'Formata Campos

    'Itens
    Private Sub Carrega_Grid_Itens()
        Try
            ' A new DataSet and BindingSource are created on every call, so the grid is rebound to
            ' fresh data each time.
            Dim Ds_Itens As New DataSet
            Dim Bs_Itens As New BindingSource

            'Itens
            Dim SQL As String

            SQL = "SELECT * FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Loading_Inicia(False)

            ' The table name passed here must match the one used for DataMember below.
            Set_Data_Pesquisa(SQL, Ds_Itens, "SEL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO", 0)

            Bs_Itens.DataSource = Ds_Itens
            Bs_Itens.DataMember = Ds_Itens.Tables("SEL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO").TableName
            dgv_Detalhamento.DataSource = Bs_Itens

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' The previously selected row is restored by index; row 0 is deselected because
                ' binding selects the first row. Linha_Atual must stay below the row count.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Loading_Fim(False)
            SQL = String.Empty

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    'Itens

    'Atualiza Item
    Private Sub Atualiza_Item()
        Dim RsAtualiza As New Recordset
        Try
            Dim Sql As String

            'Itens
            With RsAtualiza

                ' A client-side cursor makes RecordCount report the real number of rows and keeps
                ' the rows read independent of the updates issued in the loop.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT * FROM DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsAtualiza, Sql)
                Sql = String.Empty

                ' Renumbers the items of the lancamento as 1..n in their current CD_ITEM order, so
                ' items 1, 3, 4 become 1, 2, 3. With distinct ascending values each new number is
                ' never above the old one, so a row is never given the number of a row still to be
                ' moved.
                If .RecordCount > 0 Then
                    Dim Cont As Integer = 1

                    .MoveFirst()

                    Do While .EOF = False

                        ' Each row is updated by its old CD_ITEM, read from the recordset before
                        ' it is renumbered.
                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO SET CD_ITEM = " & Cont & " WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        Cont = Cont + 1

                        .MoveNext()
                    Loop
                End If

                .Close()

            End With

            RsAtualiza = Nothing

        Catch ex As Exception
            ' On failure the recordset is closed through the shared helper before the error is
            ' reported.
            Fechar_Recordset(RsAtualiza)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    'Atualiza Item

    'Header
    Private Sub Alinha_Header()
        Try
            ' Aligns the first four column headers; the grid must already have at least four
            ' columns.
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Turning off column generation keeps later bindings from adding a column for every
            ' field of the view.
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    'Header

End Class
