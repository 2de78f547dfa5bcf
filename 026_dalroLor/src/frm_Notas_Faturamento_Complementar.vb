' Maintains the complementary value lines (alíquota, base and value, operation, material, notes)
' of one invoice in TBL_NOTAS_FATURAMENTO_COMPLEMENTARES, keyed by CD_LANCAMENTO plus a
' per-invoice CD_ITEM. The invoice key, header fields, exchange rate and status are all read from
' the controls of frm_Notas_Faturamento, and a status of 2 or 99 there blocks new lines and edits.
' Toolbar clicks send the shortcut key codes, so every action goes through the KeyDown handler,
' which calls Novo, Gravar, Alterar, Excluir, Cancelar or Relatorio. Controla_Botoes moves the
' form between new (1), edit (3) and view (4) states using the permission row loaded at Load.
' TbNFEntradaParcelas carries the row being edited from Localizar to Gravar, and each save, delete
' or cancel reloads the line, the grid and the total.
Imports ADODB
Imports System.ComponentModel
Imports System.Reflection

Public Class frm_Notas_Faturamento_Complementar
    ''' <summary>
    ''' Row currently shown on screen: opened by Localizar on the SEL_ view, or by Gravar with an
    ''' empty query for a new line; Gravar writes through whichever is open.
    ''' </summary>
    Private TbNFEntradaParcelas As New ADODB.Recordset
    ''' <summary>
    ''' Single-row sum of VL_COMPLEMENTAR; opened once by Carrega_Totais_Parcelas and then only
    ''' re-queried.
    ''' </summary>
    Private TbNFEntrada_Total As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user; Controla_Botoes, Relatorio and FormClosing read its
    ''' X_INCLUIR, X_ALTERAR and X_EXCLUIR flags, so it must be open before any of them runs.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Grid row index chosen by double-click; Carrega_Grid_Parcelas reselects it after reloads, and
    ''' Excluir moves it back one row after a delete.
    ''' </summary>
    Private Linha_Atual As Integer
    Private Vl_Parcela_Localizada As String
    ''' <summary>
    ''' Screen snapshots for the change log: Controla_Botoes(1) resets both to one element, and mode
    ''' 4 logs only when the previous snapshot is longer than that placeholder.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Loads this form's permission row for the current user from SEL_PESQUISA_PERMISSOES_USUARIOS;
    ''' when insert, delete and alter are all False, the caption gets a read-only suffix. Load calls
    ''' Get_Permissao_Usuario instead.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim Sql As String = ""

            With TbPermissoes
                .ActiveConnection = CnBanco
                ' CursorLocation 3 is the ADO client-side cursor, which gives a usable RecordCount
                ' and Requery on these recordsets.
                .CursorLocation = 3

                Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)
                Sql = ""

                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Takes toolbar images by position from the main form's shared image list; every index used
    ''' must exist in that list, or the exception is reported and the remaining buttons keep their
    ''' images.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try
            Nav_Bar.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Applies a screen state: 1 starts a blank line, 3 enables editing of the loaded line, and 4
    ''' shows a saved line read-only and logs changes. Other values only update the status text. A
    ''' user with no insert, delete or alter right always gets the read-only layout, whatever the
    ''' command.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)

        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Read-only user: fields go through Habilita_Campo with 2 and every write button is
            ' disabled.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' In new mode, Salvar and Excluir follow X_INCLUIR; Excluir on an unsaved
                        ' line only asks whether to cancel the entry.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Discards both snapshots so that the first view after a new line writes
                        ' no log entry.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' An empty item number is what makes Gravar insert instead of update and
                        ' makes Cancelar restart instead of reload.
                        ed_NrItem.Text = ""

                        Call Formata_Campos()
                        ' Refills the read-only header from the parent invoice form, including
                        ' ed_Entrada, which every query here uses as CD_LANCAMENTO.
                        Call Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()

                    Case 3
                        ' Edit mode is entered only with X_ALTERAR; without it, the buttons stay
                        ' as they were.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If

                    ' View mode: fields locked, Novo and Editar follow their rights, and Salvar,
                    ' Excluir and Cancelar are off. Because Editar is enabled only here, the rest
                    ' of the form reads "Editar disabled" as "a line is being entered or edited".
                    Case 4
                        Call Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Captures the screen as saved; if an earlier snapshot exists,
                        ' Grava_Vetor_Dados_Tela gets both arrays with the table name and lbl_ID
                        ' for the change history.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_FATURAMENTO_COMPLEMENTARES", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' Array assignment copies the reference, so the next mode-4 call compares
                        ' against this same array.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ' ---------------------------------------------------------------------------------------------
    ' PROCEDIMENTOS DE CALCULO
    ' ---------------------------------------------------------------------------------------------
    Private Sub Relatorio()

        ' Opens the print setup for the current invoice. Relatorio needs a numeric ed_Entrada and
        ' offers to save a pending edit first.
        Try

            If IsNumeric(ed_Entrada.Text) = False Then
                ' Without an invoice key, Gravar is tried; if ed_Entrada is still not numeric
                ' afterwards, no report is opened.
                Gravar(0)

                If IsNumeric(ed_Entrada.Text) = False Then
                    Exit Sub
                End If
            Else
                ' Editar disabled means a line is being entered or edited; users with alter rights
                ' are asked whether to save it before printing.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The selection formula limits the report to this invoice's CD_LANCAMENTO; it is set
            ' in the shared Ds_Formula_Relatorio before Centra_Relatorio is called.
            Ds_Formula_Relatorio = "{SEL_NOTAS_FATURAMENTO_COMPLEMENTARES.CD_LANCAMENTO} = " & ed_Entrada.Text

            Call Centra_Relatorio("rel_Nota_Emitida_Complementares.lay", "DADOS DA NOTA FISCAL - VALORES COMPLEMENTARES.", "Relatório de Nota Fiscal - Valores Complementares", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Switches the loaded line to edit mode unless the parent invoice is finalized.
    ''' </summary>
    Private Sub Alterar()

        Try
            ' Parent status 2 or 99 blocks any change. CDbl throws on a non-numeric status, and
            ' Trata_Erros reports it.
            If CDbl(frm_Notas_Faturamento.ed_Status.Text) = 2 Or CDbl(frm_Notas_Faturamento.ed_Status.Text) = 99 Then
                MsgBox("Atenção... Nota Fiscal Nr. " & frm_Notas_Faturamento.ed_Documento.Text & " FINALIZADA." &
                       Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Editar is enabled only in view mode with alter rights, so this guard also covers
            ' users without permission.
            If btn_Editar.Enabled = True Then
                Call Controla_Botoes(3)
                If txt_VlBase_Complementar.Enabled = True Then
                    txt_VlBase_Complementar.Focus()
                End If
                st_Status.Text = "Pronto."
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' With a saved line loaded, its item number is handed to Localizar, which reloads it from the
    ''' database and drops the typed changes; otherwise the form is cleared and set back to new-line
    ''' mode.
    ''' </summary>
    Private Sub Cancelar()

        Try
            If IsNumeric(ed_NrItem.Text) Then
                Codigo_Pesquisado = ed_NrItem.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected line, or abandons an unsaved entry, and then refreshes the grid, the
    ''' installments, the total and the blank form.
    ''' </summary>
    Private Sub Excluir()

        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            ' ed_NrItem is filled only by loading a line (grid double-click) or by saving; an
            ' empty item means there is nothing to delete.
            If IsNumeric(ed_NrItem.Text) = False Then
                MsgBox("Nenhuma Parcela Selecionada. Selecione uma Parcela com 2 cliques na Tabela!", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(ed_Entrada.Text) Then
                ' DefaultButton2 makes No the default answer to the delete prompt.
                If MsgBox("Confirma Exclusão Parcela Nr. : " & ed_NrItem.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Call Loading_Inicia(False)

                Call Deleta_Dados("TBL_NOTAS_FATURAMENTO_COMPLEMENTARES", "(CD_LANCAMENTO = " & ed_Entrada.Text & ") AND (CD_ITEM = " & ed_NrItem.Text & ")")

                ' Moves the remembered grid row up by one so the reload highlights the row above.
                ' Carrega_Grid_Parcelas reselects only when the value is above 0, so row 0 or a
                ' negative value leaves the default selection.
                Linha_Atual -= 1

                ' Closes the gap left by the deleted CD_ITEM so items stay numbered 1..n.
                Call Atualiza_Numero_Parcelas()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            Call Carrega_Grid_Parcelas()

            ' Recomputes the invoice installments from the parent form's total and payment form
            ' after the change in complementary lines.
            Call Atualiza_Valor_Parcelas(Me, ed_Entrada.Text, "0", frm_Notas_Faturamento.ed_VlTotalNF.Text, "0", dgv_Detalhamento, st_Status, True, frm_Notas_Faturamento.txt_FrPagto.Text)

            Call Carrega_Totais_Parcelas()

            ' Novo(2) closes TbNFEntradaParcelas, so the next Gravar opens a fresh empty query
            ' instead of writing through a recordset on the deleted row.
            Call Novo(2)

            If txt_VlBase_Complementar.Enabled = True Then
                txt_VlBase_Complementar.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Validates and saves the line on screen: Gravar inserts when ed_NrItem is empty and updates
    ''' the open row otherwise, then reloads the saved line and the totals. Comando is not read.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)

        Dim Sql As String

        Try
            ' A disabled Salvar means view or read-only mode, so shortcut keys and SendKeys cannot
            ' save there.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Queues a Tab keystroke so focus leaves the current field; SendKeys.Send returns
            ' without waiting for the key to be processed.
            SendKeys.Send("{TAB}")

            ' Turns any non-numeric amount into 0 before the CDbl conversions below.
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Only the operation code is checked here; other field errors come from the Validating
            ' handlers and are caught by Verifica_ErrorProvider.
            If IsNumeric(txt_Operacao.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao, "Código da Operação é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbNFEntradaParcelas

                'REINICIA QUERY
                If .State = 0 Then
                    ' When the recordset is closed (new line, or after Novo(2)), a query on
                    ' CD_LANCAMENTO = 0 opens an updatable set for AddNew. Open with 2, 2 asks for
                    ' a dynamic cursor with pessimistic locking.
                    Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_COMPLEMENTARES WHERE (CD_LANCAMENTO = 0)"
                    .Open(Sql, , 2, 2)
                    Sql = ""
                End If

                'ATUALIZA DADOS
                If IsNumeric(ed_NrItem.Text) = False Then
                    'CRIA NOVO REGISTRO
                    .AddNew()

                    ' Empty item number means insert: after AddNew, CD_ITEM comes from
                    ' Busca_MaxItem scoped to the parent's lbl_Cod, and the creating user is
                    ' recorded only on insert.
                    ed_NrItem.Text = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_FATURAMENTO_COMPLEMENTARES", "CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                ' On an update, these assignments overwrite the row Localizar left open, including
                ' CD_ITEM and CD_LANCAMENTO.
                .Fields("CD_LANCAMENTO").Value = ed_Entrada.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ITEM").Value = ed_NrItem.Text
                ' CDbl parses the Standard-formatted text from Formata_Campos under the same
                ' culture, e.g. "1.234,50" back to 1234.5 when the culture is pt-BR.
                .Fields("AL_COMPLEMENTAR").Value = CDbl(txt_AlComplementar.Text)
                .Fields("VL_COMPLEMENTAR").Value = CDbl(txt_VlComplementar.Text)
                .Fields("VL_BASE_COMPLEMENTAR").Value = CDbl(txt_VlBase_Complementar.Text)

                .Fields("CD_OPERACAO").Value = txt_Operacao.Text
                ' Material is optional: a non-numeric code stores NULL, and a blank note is stored
                ' as NULL rather than an empty string.
                If IsNumeric(txt_Produto.Text) Then
                    .Fields("CD_MATERIAL").Value = txt_Produto.Text
                Else
                    .Fields("CD_MATERIAL").Value = DBNull.Value
                End If

                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_DESCRICAO_COMPLEMENTAR").Value = txt_OBS.Text
                Else
                    .Fields("DS_DESCRICAO_COMPLEMENTAR").Value = DBNull.Value
                End If

                ' The update timestamp comes from Busca_DataHora_Servidor(4), not from the local
                ' clock; Update then writes the row.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                'GRAVA PARCELA 
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Reloads the saved line by its item number so view mode, lbl_ID and the change-log
            ' snapshot reflect what is now stored.
            Codigo_Pesquisado = ed_NrItem.Text

            Call Localizar()
            Call Carrega_Totais_Parcelas()

            ' With the shared X_Novo_Registro_Item option set, the New shortcut key is sent, so a
            ' blank line follows each save.
            If X_Novo_Registro_Item = True Then
                'SENDKEY NOVO REGISTRO
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' On failure, pending field changes are discarded only when the recordset is open and
            ' on a row; CancelUpdate is skipped otherwise.
            If TbNFEntradaParcelas.State = 1 AndAlso Not TbNFEntradaParcelas.BOF AndAlso Not TbNFEntradaParcelas.EOF Then TbNFEntradaParcelas.CancelUpdate()
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the line whose CD_ITEM is in the shared Codigo_Pesquisado, for the invoice in
    ''' ed_Entrada. Localizar clears the screen with Type_Cast first and leaves TbNFEntradaParcelas
    ''' open on the found row for Gravar.
    ''' </summary>
    Private Sub Localizar()

        Dim Sql As String

        Try
            ' Callers set Codigo_Pesquisado just before calling; an unset value means nothing to
            ' load, and the screen is left untouched.
            If Codigo_Pesquisado = Nothing Then
                'SE NÃO FOI PESQUISADO REGISTRO, SAI 
                Exit Sub
            End If

            'LIMPA CAMPOS E COMBOS
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbNFEntradaParcelas
                ' ADO cannot open a recordset that is already open, so any earlier row is closed
                ' first.
                If .State = 1 Then .Close()

                ' CLng throws when ed_Entrada is not numeric, so a header must be loaded before
                ' any lookup.
                Sql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_COMPLEMENTARES WHERE (CD_ITEM = " & Codigo_Pesquisado &
                ") AND(CD_LANCAMENTO = " & CLng(ed_Entrada.Text) & ")"

                .Open(Sql, , 2, 2)

                ' Clearing the shared code keeps a later Localizar call from reloading the same
                ' line by accident.
                Codigo_Pesquisado = Nothing
                Sql = ""

                'VERIFICA SE LOCALIZOU REGISTROS 
                If .RecordCount <= 0 Then
                    ' Nothing found: the cleared screen stays in view mode.
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)

                    Exit Sub
                End If

                'ATUALIZA CAMPOS NO FORMULÁRIO
                If IsNumeric(.Fields("CD_ID").Value) Then
                    ' Each field is copied only when the stored value is numeric, a date or
                    ' non-null, so NULL columns keep the values Type_Cast left.
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_NrItem.Text = .Fields("CD_ITEM").Value
                End If

                If IsNumeric(.Fields("CD_OPERACAO").Value) Then
                    txt_Operacao.Text = .Fields("CD_OPERACAO").Value
                End If

                If IsNumeric(.Fields("CD_MATERIAL").Value) Then
                    txt_Produto.Text = .Fields("CD_MATERIAL").Value
                End If

                If IsNumeric(.Fields("AL_COMPLEMENTAR").Value) Then
                    txt_AlComplementar.Text = .Fields("AL_COMPLEMENTAR").Value
                End If

                If IsNumeric(.Fields("VL_BASE_COMPLEMENTAR").Value) Then
                    txt_VlBase_Complementar.Text = .Fields("VL_BASE_COMPLEMENTAR").Value
                End If

                If IsNumeric(.Fields("VL_COMPLEMENTAR").Value) Then
                    txt_VlComplementar.Text = .Fields("VL_COMPLEMENTAR").Value
                End If

                If Not IsDBNull(.Fields("DS_DESCRICAO_COMPLEMENTAR").Value) Then
                    txt_OBS.Text = .Fields("DS_DESCRICAO_COMPLEMENTAR").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' Login, operation and material descriptions are joined columns of
                ' SEL_NOTAS_FATURAMENTO_COMPLEMENTARES, not fields of the base table.
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

                If IsDBNull(.Fields("DS_OPERACAO").Value) = False Then
                    lbl_Operacao.Text = .Fields("DS_OPERACAO").Value
                End If

                If IsDBNull(.Fields("DS_MATERIAL").Value) = False Then
                    lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                End If

            End With

            ' View mode also takes the change-log snapshot, so it must run after every field is
            ' filled.
            Call Controla_Botoes(4)
            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the screen for a new line. Comando 0 is a user request that needs btn_Novo enabled
    ''' and may save a pending edit first; Comando 2 also closes the current recordset. A finalized
    ''' parent invoice makes this do nothing.
    ''' </summary>
    Private Sub Novo(Comando As Byte)

        Try

            If CDbl(frm_Notas_Faturamento.ed_Status.Text) = 2 Or CDbl(frm_Notas_Faturamento.ed_Status.Text) = 99 Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                ' During Load, whether Novo(0) goes past this check depends on btn_Novo's state at
                ' that moment.
                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                        ' If the save left field errors, the new line is not started, so the
                        ' pending data stays on screen.
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                With TbNFEntradaParcelas
                    ' Closing makes Gravar's next call reopen the empty query instead of reusing a
                    ' row that may no longer exist.
                    If .State = 1 Then .Close()
                End With
            End If

            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the invoice header from frm_Notas_Faturamento's controls into the read-only fields;
    ''' ed_Entrada receives lbl_Cod, the key for every query on this form.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Entrada.Text = frm_Notas_Faturamento.lbl_Cod.Text
            ed_Fornecedor.Text = frm_Notas_Faturamento.txt_Cliente.Text
            lab_Fornecedor.Text = frm_Notas_Faturamento.lbl_Cliente.Text

            ed_Documento.Text = frm_Notas_Faturamento.ed_Documento.Text
            ed_Especie.Text = frm_Notas_Faturamento.txt_Especie.Text
            ed_DtEntrada.Text = frm_Notas_Faturamento.txt_DtEmissao.Text

            ed_Usuario.Text = frm_Notas_Faturamento.lbl_Usuario.Text

            ed_Carteira.Text = frm_Notas_Faturamento.txt_Carteira.Text
            lab_Carteira.Text = frm_Notas_Faturamento.lbl_Carteira.Text

            ed_FrPagto.Text = frm_Notas_Faturamento.txt_FrPagto.Text
            lab_FrPagto.Text = frm_Notas_Faturamento.lbl_FrPagto.Text

            ed_VlLancamento.Text = frm_Notas_Faturamento.ed_VlTotalNF.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the sum of VL_COMPLEMENTAR for the invoice and then reloads the grid and reformats the
    ''' fields.
    ''' </summary>
    Private Sub Carrega_Totais_Parcelas()

        Dim Sql As String

        Try
            st_Status.Text = "Aguarde... Atualizando Totais da Nota Fiscal."
            Application.DoEvents()

            ' The SQL is built only while the recordset has no Source yet, so the CD_LANCAMENTO
            ' taken on the first call stays fixed for the form's life; later calls only Requery
            ' it.
            If TbNFEntrada_Total.Source = "" Then
                With TbNFEntrada_Total
                    If .State = 1 Then .Close()

                    ' ISNULL(SUM(...),0) returns one row with 0 when the invoice has no lines, so
                    ' VL_TOTAL can always be read.
                    Sql = "SELECT ISNULL(SUM(VL_COMPLEMENTAR),0) AS VL_TOTAL FROM DBO.TBL_NOTAS_FATURAMENTO_COMPLEMENTARES WHERE (CD_LANCAMENTO = " & CLng(ed_Entrada.Text) & ")"

                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbNFEntrada_Total, Sql)
                    Sql = ""

                End With
            End If

            With TbNFEntrada_Total
                .Requery()

                ed_VlTotal.Text = .Fields("VL_TOTAL").Value

            End With

            Carrega_Grid_Parcelas()
            Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Rebinds the grid and navigation bar to a fresh DataSet of the invoice's lines, ordered by
    ''' CD_ITEM, and restores the remembered row selection.
    ''' </summary>
    Private Sub Carrega_Grid_Parcelas()
        Dim DsContas As New DataSet ' Variável que vai receber os dados da conta
        Dim Tabela As String
        Dim Bds As New BindingSource
        Dim Sql As String

        Try
            st_Status.Text = "Aguarde... Pesquisando Parcelas."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Sql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_COMPLEMENTARES WHERE (CD_LANCAMENTO = " & CLng(ed_Entrada.Text) & ") ORDER BY CD_ITEM"
            Call Set_Data_Pesquisa(Sql, DsContas, "SEL_NOTAS_FATURAMENTO_COMPLEMENTARES", 0)

            Tabela = DsContas.Tables("SEL_NOTAS_FATURAMENTO_COMPLEMENTARES").TableName

            ' Carrega o BS com os dados do DS
            Bds.DataSource = DsContas
            Bds.DataMember = Tabela

            ' Both controls share one BindingSource, so moving in the navigation bar moves the
            ' grid's current row.
            Me.Nav_Bar.BindingSource = Bds
            Me.dgv_Detalhamento.DataSource = Bds

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is selected after binding, so it is deselected before Linha_Atual is
                ' selected. Linha_Atual must be below RowCount here, or the Rows indexer throws
                ' into the catch.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
                dgv_Detalhamento.Focus()
            End If

            Call Loading_Fim(False)

            Sql = ""

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Puts every amount field into the "Standard" named format, two decimals with group
    ''' separators, after turning non-numeric text into 0; e.g. "1234.5" becomes "1,234.50" under
    ''' en-US or "1.234,50" under pt-BR.
    ''' </summary>
    Private Sub Formata_Campos()

        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If IsNumeric(ed_VlTotal.Text) = False Then ed_VlTotal.Text = 0

            If IsNumeric(txt_AlComplementar.Text) = False Then txt_AlComplementar.Text = 0
            If IsNumeric(txt_VlComplementar.Text) = False Then txt_VlComplementar.Text = 0
            If IsNumeric(txt_VlBase_Complementar.Text) = False Then txt_VlBase_Complementar.Text = 0

            txt_AlComplementar.Text = Format(txt_AlComplementar.Text, "Standard")
            txt_VlComplementar.Text = Format(txt_VlComplementar.Text, "Standard")
            txt_VlBase_Complementar.Text = Format(txt_VlBase_Complementar.Text, "Standard")

            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Centers the first column header and right-aligns the numeric headers. The named columns must
    ''' already exist here, because Load calls this before this form binds any data to the grid.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.Columns("AL_COMPLEMENTAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.Columns("VL_COMPLEMENTAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_BASE_COMPLEMENTAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With AutoGenerateColumns off, later BindingSource rebinds fill the existing columns
            ' instead of adding one for every field of the view.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Atualiza_Numero_Parcelas()

        Try
            Dim Conta As Integer
            Dim Rst_Contas As New ADODB.Recordset
            Dim Sql As String

            With Rst_Contas
                .ActiveConnection = CnBanco
                .CursorLocation = 3

                Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_COMPLEMENTARES WHERE (CD_LANCAMENTO = " & ed_Entrada.Text & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Contas, Sql)
                Sql = ""

                ' When the items are distinct and at least 1, the k-th lowest is at least k, so
                ' each UPDATE to k never meets a row that still holds k; the WHERE uses the old
                ' number read from the client-side snapshot.
                If .RecordCount > 0 Then
                    Conta = 1
                    .MoveFirst()
                    While Not .EOF
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_COMPLEMENTARES SET CD_ITEM = " & CStr(Conta) & " WHERE (CD_LANCAMENTO = " & ed_Entrada.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Conta += 1
                        .MoveNext()
                    End While

                End If
                .Close()
            End With

            Rst_Contas = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ' ---------------------------------------------------------------------------------------------
    ' VALIDACAO DE RECORDSET
    ' ---------------------------------------------------------------------------------------------
    Private Sub frm_Notas_Faturamento_Complementar_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try
            If TbNFEntradaParcelas.State = 1 Then TbNFEntradaParcelas.Close()
            TbNFEntradaParcelas = Nothing

            If TbNFEntrada_Total.State = 1 Then TbNFEntrada_Total.Close()
            TbNFEntrada_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Shortcut dispatcher: each global key code (Cd_Novo, Cd_Salvar and so on), pressed without
    ''' Shift, runs one action and stops. The toolbar buttons send these same keys, so mouse and
    ''' keyboard share one path.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Complementar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            ' TECLAS DE ATALHO

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                ' After a new line starts, focus goes to the base value when that field is
                ' enabled.
                Call Novo(0)

                If txt_VlBase_Complementar.Enabled = True Then
                    txt_VlBase_Complementar.Focus()
                End If

                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)

                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()

                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()

                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()

                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves before Cancelar, so the field being left runs its focus and
                ' validation handlers before the line is reloaded or cleared.
                If txt_VlBase_Complementar.Enabled = True Then
                    txt_VlBase_Complementar.Focus()
                End If
                Call Cancelar()

                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO_COMPLEMENTARES", "SEL_NOTAS_FATURAMENTO_COMPLEMENTARES")

                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()

                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Notas_Faturamento_Complementar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try
            ' Enter_Tab receives every key press on the form.
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ' ---------------------------------------------------------------------------------------------
    ' VALIDACAO DO FORMULÁRIO 
    ' ---------------------------------------------------------------------------------------------
    Private Sub frm_Notas_Faturamento_Complementar_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Runs once the form is visible. When called from a lookup (frm_Nome "CHAMOU_CADASTRO"
        ' with a positive code), only that line is loaded, skipping header, totals and maximize.
        Try

            'VERIFICA SE PESQUISA FOI ACIONADA
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select

            'CARREGA DADOS PADRAO 
            Carrega_Dados_Cabecalho()

            'CARREGA TOTAIS DOS ITENS
            Call Carrega_Totais_Parcelas()

            ' For a finalized invoice (status 2 or 99), item 1 is loaded at once, since new lines
            ' and edits are blocked.
            If CDbl(frm_Notas_Faturamento.ed_Status.Text) = 2 Or CDbl(frm_Notas_Faturamento.ed_Status.Text) = 99 Then

                Codigo_Pesquisado = 1
                Call Localizar()

            End If

            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Order matters: permissions first, since Novo(0) ends in Controla_Botoes, which reads
    ''' TbPermissoes; the connection and client cursor are set before any recordset opens.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Complementar_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, Nav_Bar)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            With TbNFEntradaParcelas
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            With TbNFEntrada_Total
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            Call Novo(0)
            Call Alinha_Header()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Only for users with alter rights: an unsaved line (Editar disabled) brings a Yes/No/Cancel
    ''' prompt, with Cancel as the default.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Complementar_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Dim Resposta As Integer

        Try
            ' The close is then cancelled while field errors remain, so a Yes whose save failed
            ' validation keeps the form open; the Cancel answer has already returned.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Resposta = MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                    Select Case Resposta
                        Case vbYes
                            Gravar(0)
                        Case vbNo
                            'FECHA ERROR PROVIDER
                            frm_Principal.ErrorProvider.Clear()

                            ' On No, the form is disposed only when the MDI parent is closing.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                    End Select

                End If

                'SE EXISTIREM BOTÕES SEM VALIDAÇÃO 
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ' ---------------------------------------------------------------------------------------------
    ' BOTOES DE ACAO
    ' ---------------------------------------------------------------------------------------------
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click

        ' Sends the New shortcut so the click runs through the KeyDown handler like the keyboard;
        ' the other toolbar buttons do the same with their own key codes.
        Try
            'EXECUTA KEYDOWN DO BOTAO
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try
            'EXECUTA KEYDOWN DO BOTAO
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click

        Try
            'EXECUTA KEYDOWN DO BOTAO
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click

        Try
            'EXECUTA KEYDOWN DO BOTAO
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try
            'EXECUTA KEYDOWN DO BOTAO
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try
            'EXECUTA KEYDOWN DO BOTAO
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try
            'EXECUTA KEYDOWN DO BOTAO
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try
            'EXECUTA KEYDOWN DO BOTAO
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try
            'EXECUTA KEYDOWN DO BOTAO
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_AlComplementar_GotFocus(sender As Object, e As EventArgs) Handles txt_AlComplementar.GotFocus
        Call ComFocus(Me, txt_AlComplementar, "Alíquota Complementar.", 0)
    End Sub

    Private Sub txt_AlComplementar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_AlComplementar.KeyPress
        ' NumerosD gets the typed character code and the field's current text, and its return
        ' value replaces the keystroke.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_AlComplementar_LostFocus(sender As Object, e As EventArgs) Handles txt_AlComplementar.LostFocus
        Call SemFocus(Me, txt_AlComplementar, 1)
    End Sub

    Private Sub txt_AlComplementar_Validating(sender As Object, e As CancelEventArgs) Handles txt_AlComplementar.Validating
        Try
            ' Validation is skipped when the text equals the shared txt_DescCampo value.
            If txt_AlComplementar.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

            ' A positive alíquota clears the error mark on this field; zero leaves any existing
            ' mark as it is.
            If CDbl(txt_AlComplementar.Text) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_AlComplementar, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlBase_Complementar_GotFocus(sender As Object, e As EventArgs) Handles txt_VlBase_Complementar.GotFocus
        Call ComFocus(Me, txt_VlBase_Complementar, "Valor da Base de Cálculo.", 0)
    End Sub

    Private Sub txt_VlBase_Complementar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlBase_Complementar.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlBase_Complementar_LostFocus(sender As Object, e As EventArgs) Handles txt_VlBase_Complementar.LostFocus
        Call SemFocus(Me, txt_VlBase_Complementar, 1)
    End Sub

    Private Sub txt_VlBase_Complementar_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlBase_Complementar.Validating
        Try
            If txt_VlBase_Complementar.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

            ' A positive base sets the alíquota to base × the parent's txt_VlCotacao: base 100,00
            ' at rate 5,2 gives 520. The result is unformatted until the next Formata_Campos.
            If CDbl(txt_VlBase_Complementar.Text) > 0 Then
                txt_AlComplementar.Text = CDbl(txt_VlBase_Complementar.Text) * CDbl(frm_Notas_Faturamento.txt_VlCotacao.Text)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlComplementar_GotFocus(sender As Object, e As EventArgs) Handles txt_VlComplementar.GotFocus
        Call ComFocus(Me, txt_VlComplementar, "Valor Complementar.", 0)
    End Sub

    Private Sub txt_VlComplementar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlComplementar.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlComplementar_LostFocus(sender As Object, e As EventArgs) Handles txt_VlComplementar.LostFocus
        Call SemFocus(Me, txt_VlComplementar, 1)
    End Sub

    Private Sub txt_VlComplementar_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlComplementar.Validating
        Try
            If txt_VlComplementar.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

            ' Same rule as the base field, so whichever of the two is validated last decides the
            ' alíquota: value 50 at rate 5,2 gives 260.
            If CDbl(txt_VlComplementar.Text) > 0 Then
                txt_AlComplementar.Text = CDbl(txt_VlComplementar.Text) * CDbl(frm_Notas_Faturamento.txt_VlCotacao.Text)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History opens only for a saved line (numeric lbl_ID); frm_Nome tells the lookup form
        ' which form called it.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' Double-click loads the clicked line: its CD_ITEM goes to Codigo_Pesquisado and its
            ' index is kept for reselection after reloads.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Material.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The shared Cd_Campo_Pesq key opens the material lookup, as the button does.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Produto_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Produto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto.Validating
        Dim Rst As ADODB.Recordset = New ADODB.RecordsetClass 'Conjunto de registros temporários
        Dim Sql As String = "" ' Variável temporária para gravar o SQL

        Try
            ' A numeric code must match an active material (X_ATIVO = 1); if not, e.Cancel keeps
            ' focus here. Non-numeric text clears label and error, which matches Gravar storing
            ' NULL.
            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Produto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                Application.DoEvents()

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    Sql = "SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & txt_Produto.Text & " AND X_ATIVO = 1"
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)

                    Sql = ""

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                Rst = Nothing
            Else
                lbl_Produto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Operacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Operacao.GotFocus
        Call ComFocus(Me, txt_Operacao, "Código do Operação.", 0)
    End Sub

    Private Sub txt_Operacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Operacao.LostFocus
        Call SemFocus(Me, txt_Operacao, 1)
    End Sub

    Private Sub txt_Operacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Operacao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Operacao_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Operacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Operacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Operacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Operacao.Validating
        Dim Rst_SE As ADODB.Recordset = New ADODB.RecordsetClass 'Conjunto de registros temporários
        Dim Sql As String = "" ' Variável temporária para gravar o SQL

        Try
            ' A blank operation passes here without an error; Gravar still requires a numeric
            ' operation code before saving.
            If Trim(txt_Operacao.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao, "", ErrorIconAlignment.MiddleLeft)
                lbl_Operacao.Text = ""
                Exit Sub
            End If

            If txt_Operacao.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Operacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operação."
                Application.DoEvents()

                With Rst_SE
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    Sql = "SELECT DS_OPERACAO_FISCAL FROM DBO.TBL_OPERACAO_FISCAL WHERE CD_OPERACAO_FISCAL = " & txt_Operacao.Text

                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_SE, Sql)
                    Sql = ""

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Operacao.Text = .Fields("DS_OPERACAO_FISCAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst_SE = Nothing
            Else
                lbl_Operacao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao, "Código da Operação é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Operacao_Click(sender As Object, e As EventArgs) Handles btn_Operacao.Click
        Try
            ' The "_Operacao" suffix lets the shared three-column lookup form tell this request
            ' apart from other lookups by this form.
            frm_Nome = Me.Name & "_Operacao"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Contratos_Gestao_Indices", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Complementares", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        ' Enter without Ctrl asks whether to save, defaulting to No; Ctrl+Enter skips the prompt.
        If e.Modifiers <> Keys.Control Then
            If e.KeyCode = Keys.Enter Then
                If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then
                    Gravar(0)
                End If
            End If
        End If
    End Sub


End Class
