' Edits the addition rows of one import declaration on a note: each row is keyed by note,
' declaration and item number and holds addition and sequence numbers, discount, PIS and COFINS
' values and bases, other values and a manufacturer code. Header values are copied from
' frm_Outras_Notas and frm_Outras_Notas_Declaracao_Importacao. Toolbar clicks send shortcut keys
' that KeyDown dispatches to Novo, Gravar, Alterar, Excluir, Cancelar and Relatorio, which move
' the form between the insert, edit and consult states of Controla_Botoes under the user's
' permission flags. TbImportacao is shared: Localizar leaves it on the shown row, Gravar writes
' into that row or appends one, and Novo(2) closes it.
Imports ADODB

Public Class frm_Outras_Notas_Declaracao_Importacao_Adicao
    '-----------------------------------------------------------------------------------------
    ' Variaveis
    '-----------------------------------------------------------------------------------------
    Private TbImportacao As New Recordset
    ''' <summary>
    ''' Filled once in Load by Get_Permissao_Usuario; Controla_Botoes, Relatorio and FormClosing
    ''' read its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags, so it has to be loaded before any of them
    ''' run.
    ''' </summary>
    Private TbPermissoes As New Recordset
    ''' <summary>
    ''' Grid row index of the last double-clicked item, kept so Carrega_Grid_Itens can select it
    ''' again after a reload; the Integer default of 0 means no reselection is done.
    ''' </summary>
    Private Linha_Atual As Integer
    '-----------------------------------------------------------------------------------------
    ' Variaveis Privadas
    '-----------------------------------------------------------------------------------------
    Private X_Nota_Importacao As Boolean
    '-----------------------------------------------------------------------------------------
    ' Log de Alterações
    '-----------------------------------------------------------------------------------------
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Screen snapshots for the change log: Controla_Botoes(4) takes a new snapshot into
    ''' Vetor_Dados_Atual, compares it with Vetor_Dados_Anterior and then makes it the new baseline.
    ''' Both start as one-element arrays and insert mode resets them to that size, which marks that
    ''' no baseline exists yet.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String
    '-----------------------------------------------------------------------------------------
    Private Sub Carrega_Imagens()
        Try
            ' Every toolbar image is picked by its position in the main form's shared image list,
            ' so reordering that list changes these icons.
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Puts the form into a state chosen by Comando: 1 for a new record, 3 for editing and 4 for
    ''' viewing a loaded record; any other value only updates the status text. The permission flags
    ''' decide which buttons each state enables, and state 4 also writes the change log, which is
    ''' why Localizar ends by calling it.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            '-----------------------------------------------------------------------------------------
            ' Inicializa
            '-----------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status bar repaint before the work below starts; the same
            ' status-then-DoEvents pattern runs through the whole form.
            Application.DoEvents()
            '-----------------------------------------------------------------------------------------
            ' Caso Não Tenha Permissão Nenhuma
            '-----------------------------------------------------------------------------------------
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' With none of the three permissions the requested Comando is ignored entirely:
                ' the form goes through Habilita_Campo(2), the editing buttons are disabled and no
                ' change log is written.
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                '-----------------------------------------------------------------------------------------
                ' Configura Botões
                '-----------------------------------------------------------------------------------------
                Select Case Comando
                    ' Insert state. When X_INCLUIR allows it, Excluir is enabled here as well;
                    ' with no saved lbl_ID it asks to cancel the new entry instead of deleting
                    ' anything.
                    Case 1  ' Inclui.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else

                            Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        ' Resetting both snapshots to one element means the Controla_Botoes(4)
                        ' that follows saving and reloading the new row only stores a baseline and
                        ' writes no log entry.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The proposed item number comes from Busca_MaxItem over CD_ITEM, scoped
                        ' by the parent declaration form's note number only; a non-integer note
                        ' number makes Codigo_Numerico throw, so the Catch reports it and the rest
                        ' of this case is skipped.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES", "CD_NOTA = " + Codigo_Numerico(frm_Outras_Notas_Declaracao_Importacao.ed_Nota.Text))

                        Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                    ' Edit state, reached only through Alterar. Without X_ALTERAR nothing is
                    ' changed here, so the buttons keep the values the consult state gave them.
                    Case 3  ' Alterar.

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                        End If

                    ' Consult state after a record is loaded: fields go through Habilita_Campo(2),
                    ' Novo and Editar follow the insert and alter permissions, and Salvar, Excluir
                    ' and Cancelar are turned off.
                    Case 4  ' Consulta.

                        Habilita_Campo(2, Me)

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

                        ' ---------------------------------------------------------
                        ' Log de Alterações
                        ' ---------------------------------------------------------
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' A one-element Anterior means no baseline yet, so nothing is logged.
                        ' Example: item 2 is loaded and its snapshot stored; the user edits and
                        ' saves, Gravar reloads through Localizar, and this test now passes both
                        ' snapshots to Grava_Vetor_Dados_Tela for the row in lbl_ID.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The array reference is assigned, so the snapshot just taken becomes the
                        ' baseline the next load is compared against.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Prints the note's additions. The report filter needs a numeric note number, so an unsaved
    ''' form is first run through Gravar, and a user editing with alter permission may save before
    ''' printing. The filter is built straight from ed_Nota.Text.
    ''' </summary>
    Private Sub Relatorio()
        Try
            '---------------------------------------------------
            ' Chama Fórmula
            '---------------------------------------------------
            If Not IsNumeric(ed_Nota.Text) Then
                ' The save attempt may stop early on a disabled Salvar or failed validation;
                ' whenever the note field is still not numeric afterwards, the report is
                ' abandoned.
                Gravar(0)
                ' ---------------------------------------------------------
                ' Verifica se Informações Foram Salvas
                ' ---------------------------------------------------------
                If Not IsNumeric(ed_Nota.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    ' A disabled Editar means the form is in insert or edit state with input that
                    ' may be unsaved, so a save is offered first.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        End If
                    End If

                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Ds_Formula_Relatorio is shared with the report call below and restricts the view to
            ' this note: ed_Nota "15" gives the formula ending in "CD_NOTA} = 15".
            Ds_Formula_Relatorio = "{SEL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES.CD_NOTA} = " + ed_Nota.Text
            Centra_Relatorio("rel_NotaFiscal_Entrada_Series.lay", "RELAÇÃO DE SÉRIES CADASTRADAS.", "Relatório de Séries Cadastradas")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Switches to edit state. Notes whose status on frm_Outras_Notas is 2 or 99 are refused first;
    ''' the Editar check then limits editing to the consult state, where Controla_Botoes(4) enabled
    ''' Editar for users with X_ALTERAR.
    ''' </summary>
    Private Sub Alterar()
        Try
            ' The status text is compared with numbers through implicit conversion, so a status
            ' text that cannot convert raises an error that the Catch reports.
            If frm_Outras_Notas.ed_Status.Text = 2 Or frm_Outras_Notas.ed_Status.Text = 99 Then
                MsgBox("Atenção... Nota Fiscal Nr. " + ed_Documento.Text + " FINALIZADA OU FATURADA." + Chr(13) + "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Controla_Botoes(3)

            If txt_NrAdicao.Enabled = True Then
                txt_NrAdicao.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Discards screen edits. A saved record, with a numeric lbl_ID, is read again from the
    ''' database through Localizar by the current item number; an unsaved one is cleared with
    ''' Type_Cast and put back into insert state, which also proposes a fresh item number.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the displayed addition or abandons an unsaved one. The delete path renumbers the
    ''' remaining items, reruns the note's tax procedure and recalculates the note total; both
    ''' confirmed paths end in Novo(2), which closes TbImportacao and reopens the form for a new
    ''' entry.
    ''' </summary>
    Private Sub Excluir()
        Try
            ' Controla_Botoes enables Excluir in insert state with X_INCLUIR and in edit state
            ' with X_ALTERAR and X_EXCLUIR; this guard makes the shortcut key obey the same rule
            ' as the button.
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                ' DefaultButton2 makes No the default answer, so pressing Enter by accident keeps
                ' the record.
                If MsgBox("Confirma Exclusão da Declaração Número: " + txt_NrAdicao.Text + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Loading_Inicia()

                ' ----------------------------------------------------
                ' Exclui Cabeçalho
                ' ----------------------------------------------------
                Deleta_Dados("TBL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES", "(CD_NOTA = " + Codigo_Numerico(ed_Nota.Text) + ") AND (CD_DECLARACAO = " + Codigo_Numerico(ed_Declaracao.Text) + ") AND (CD_ITEM = " + Codigo_Numerico(ed_Item.Text) + ")")

                ' The delete above removes rows by note, declaration and item number. It runs before the
                ' renumbering, so the gap it leaves is what Atualiza_Item closes. The row index
                ' drops by one so the grid reloads with the row above the deleted one selected.
                ' After deleting the first row the index becomes -1, and Carrega_Grid_Itens then
                ' skips the reselection.
                Linha_Atual = Linha_Atual - 1

                Atualiza_Item()

                frm_Principal.st_Status.Text = "Aguarde... Calculando Impostos."
                Application.DoEvents()

                ' Recalculates the note's taxes with a parameterized stored-procedure call; the
                ' four argument values are read from the current controls of frm_Outras_Notas and
                ' frm_Outras_Notas_Itens.
                Dim Calculo As New Command
                Calculo.ActiveConnection = ConexaoBd.CnBanco
                Calculo.CommandText = "EXEC SP_CALCULA_IMPOSTOS_NOTAS_EMITIDAS ?, ?, ?, ?"
                For Each Valor As String In New String() {Codigo_Numerico(frm_Outras_Notas.lbl_Cod.Text), Codigo_Numerico(frm_Outras_Notas_Itens.ed_Item.Text), frm_Outras_Notas_Itens.txt_CME.Text, frm_Outras_Notas_Itens.txt_Produto.Text}
                    ' Each value becomes a positional adVarWChar input bound to the next ? marker.
                    ' The size is the text length but at least 1, because ADO rejects size 0 for a
                    ' variable-length parameter: "ABC" gets 3, an empty string gets 1.
                    Calculo.Parameters.Append(Calculo.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Valor)), Valor))
                Next
                Calculo.Execute()

                frm_Principal.st_Status.Text = "Aguarde... Calculando Total NF."
                Application.DoEvents()

                Dim Total As String

                ' Sum_Campo_Tabela returns text, so the result is checked before use; the sum of
                ' VL_BASE_ICMS over the note's items decides whether VL_TOTAL is overwritten.
                Total = Sum_Campo_Tabela("VL_BASE_ICMS", "TBL_NOTAS_EMITIDAS_ITENS", "CD_NOTA = " + Codigo_Numerico(frm_Outras_Notas.lbl_Cod.Text))

                If IsNumeric(Total) Then
                    ' Total > 0 compares the text as a number through implicit conversion. Only in
                    ' that case is VL_TOTAL replaced by the sum, and since the UPDATE runs after
                    ' SP_TOTAL_NOTAS_EMITIDAS its value is the one that remains.
                    If Total > 0 Then
                        ConexaoBd.CnBanco.Execute("SP_TOTAL_NOTAS_EMITIDAS " + Codigo_Numerico(frm_Outras_Notas.lbl_Cod.Text))
                        ' The Double is turned back into text in the current culture and commas
                        ' become dots for SQL: with a comma decimal separator, 1234.5 renders as
                        ' "1234,5" and is sent as 1234.5.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_TOTAL = " + Replace(CDbl(Total), ",", ".") + " WHERE CD_NOTA = " + Codigo_Numerico(frm_Outras_Notas.lbl_Cod.Text))
                    Else
                        ConexaoBd.CnBanco.Execute("SP_TOTAL_NOTAS_EMITIDAS " + Codigo_Numerico(frm_Outras_Notas.lbl_Cod.Text))
                    End If
                Else
                    ConexaoBd.CnBanco.Execute("SP_TOTAL_NOTAS_EMITIDAS " + Codigo_Numerico(frm_Outras_Notas.lbl_Cod.Text))
                End If

                ' GravarMD5 is called last, after every change made to the TBL_NOTAS_EMITIDAS row
                ' above.
                GravarMD5(String.Format("CD_NOTA = {0}", Codigo_Numerico(frm_Outras_Notas.lbl_Cod.Text)), "TBL_NOTAS_EMITIDAS")

            Else
                ' Without an lbl_ID nothing was saved, so after confirmation only the screen input
                ' is dropped.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            ' Novo(2) skips the save prompt and closes TbImportacao, so the next Gravar opens a
            ' fresh recordset and appends instead of writing at the deleted row's position.
            Novo(2)

            If txt_NrAdicao.Enabled = True Then
                txt_NrAdicao.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the screen and saves it through TbImportacao. A new row is appended when lbl_ID is
    ''' not numeric, otherwise the recordset's current row, set by Localizar, is updated. The saved
    ''' item is then reloaded through Localizar, which resets the change-log baseline, and the grid
    ''' is refreshed.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            '------------------------------------------
            ' Verifica se Pode Salvar
            '------------------------------------------
            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If

            ' The Tab moves focus off the field being typed in, so that field's Validating handler
            ' can format or flag it before the checks below.
            SendKeys.Send("{TAB}")

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()


            ' The three required fields are flagged independently, so one save attempt marks every
            ' missing field at once; the fields' own Validating handlers perform matching checks.
            If Trim(txt_NrSequencial_Adicao.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrSequencial_Adicao, "Sequencial da Adição é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_NrAdicao.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrAdicao, "Número da Adição é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_CodImportador.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CodImportador, "Código do Frabricante é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The save stops here, before any database work, when Verifica_ErrorProvider reports
            ' an error on the shared provider; Seta_Foco_Erro is then given the provider to move
            ' focus to a flagged field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia()

            With TbImportacao
                ' A closed recordset means no row is loaded, as for a new entry or after Novo(2);
                ' the table is then opened filtered on zero keys with a pessimistic lock, giving
                ' an updatable set for AddNew.
                If .State = 0 Then
                    .Open("SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES WHERE (CD_ID = 0) AND (CD_NOTA = 0) AND (CD_DECLARACAO = 0)", , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                End If

                '---------------------------------------------------------
                ' Novo Registro
                '---------------------------------------------------------
                If Not IsNumeric(lbl_ID.Text) Then
                    ' CD_USUARIO is written only on insert, so the creator stays fixed while
                    ' CD_USUARIOAT below is refreshed on every save.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                '---------------------------------------------------------
                ' Grava Dados
                '---------------------------------------------------------

                .Fields("CD_NOTA").Value = frm_Outras_Notas_Declaracao_Importacao.ed_Nota.Text
                ' Note and declaration come from the parent declaration form's ed_Nota and
                ' txt_NrDeclaracao, whereas Localizar, Excluir and Atualiza_Item use this form's
                ' ed_Nota and ed_Declaracao filled at load.
                .Fields("CD_DECLARACAO").Value = frm_Outras_Notas_Declaracao_Importacao.txt_NrDeclaracao.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("NR_ADICAO").Value = txt_NrAdicao.Text
                .Fields("NR_ADICAO_SEQUENCIAL").Value = txt_NrSequencial_Adicao.Text
                ' CDbl relies on Formata_Campos having replaced non-numeric amounts with 0 and
                ' formatted them in the current culture, so a value such as "1.234,50" or
                ' "1,234.50" parses back in the culture that produced it.
                .Fields("VL_DESCONTO_ADICAO").Value = CDbl(txt_VlDesconto.Text)
                .Fields("VL_PIS").Value = CDbl(txt_VlPis.Text)
                .Fields("VL_COFINS").Value = CDbl(txt_VlCofins.Text)
                .Fields("VL_BASE_PIS").Value = CDbl(txt_VlBase_PIS.Text)
                .Fields("VL_BASE_COFINS").Value = CDbl(txt_VlBase_Cofins.Text)
                .Fields("VL_OUTRAS").Value = CDbl(txt_VlOutras.Text)
                .Fields("CD_FABRICANTE").Value = txt_CodImportador.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' Update commits the new or changed row; if any step fails, the Catch calls
                ' CancelUpdate so the recordset is not left holding a pending edit.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For a new row the generated ID is fetched with Busca_Identity first; both branches
            ' then reload by item number, which reopens TbImportacao on the saved row and, through
            ' Controla_Botoes(4), resets the change-log baseline.
            If Not IsNumeric(lbl_ID.Text) Then

                lbl_ID.Text = Busca_Identity("TBL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES")
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If

            Carrega_Grid_Itens()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            MsgBox(Err.Number)
            TbImportacao.CancelUpdate()
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads one addition of the current note and declaration into the screen: TbImportacao is
    ''' reopened on the view for ed_Nota and ed_Declaracao, moved to the requested item, each column
    ''' holding a usable value is copied to its control, and the form switches to consult state.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Codigo_Pesquisado acts as a nonzero go signal and names the item to show. When no
            ' row has that item, the first row of the declaration is shown.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            ' Type_Cast runs before the query, so when nothing is found the screen stays as
            ' Type_Cast left it and the button state does not change.
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            '---------------------------------------------------------
            ' Inicializa
            '---------------------------------------------------------
            Loading_Inicia()

            With TbImportacao
                '---------------------------------------------------------
                ' Fecha Registro se Estiver Aberto
                '---------------------------------------------------------
                If .State = 1 Then
                    ' Closing first lets the same Recordset object be reopened with the new
                    ' filter; State 1 is the ADO open state.
                    .Close()
                End If
                '---------------------------------------------------------
                ' Localiza
                '---------------------------------------------------------
                .Open("SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES WHERE (CD_NOTA = " + Codigo_Numerico(ed_Nota.Text) + ") AND (CD_DECLARACAO = " + Codigo_Numerico(ed_Declaracao.Text) + ")", , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The requested item is captured as normalized integer text before the shared
                ' value is cleared, e.g. 3 gives "3" for the Find below.
                Dim Item_Pesquisado As String = Codigo_Numerico(CStr(Codigo_Pesquisado))
                ' Each lookup consumes the request, so a later call that has not set
                ' Codigo_Pesquisado again leaves at the top of the method.
                Codigo_Pesquisado = 0
                '---------------------------------------------------------
                ' Verifica se Encontrou
                '---------------------------------------------------------
                If .RecordCount <= 0 Then
                    ' Empty result: the method ends without Controla_Botoes(4), so the buttons
                    ' keep their previous state.
                    Loading_Fim()
                    Exit Sub
                End If
                ' Find searches forward from the current row, which right after Open is the first,
                ' so the whole result is scanned once.
                .Find("CD_ITEM = " + Item_Pesquisado)
                If .EOF Then
                    .MoveFirst()
                End If
                '-------------------------------------------------
                ' Carrega Dados
                '-------------------------------------------------
                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ' Each column is copied only when it holds a number, a date or a non-null
                    ' value; a null column leaves its control as Type_Cast set it.
                    ed_Item.Text = .Fields("CD_ITEM").Value
                End If

                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If IsNumeric(.Fields("NR_ADICAO").Value) Then
                    txt_NrAdicao.Text = .Fields("NR_ADICAO").Value
                End If

                If IsNumeric(.Fields("NR_ADICAO_SEQUENCIAL").Value) Then
                    txt_NrSequencial_Adicao.Text = .Fields("NR_ADICAO_SEQUENCIAL").Value
                End If

                If IsNumeric(.Fields("VL_DESCONTO_ADICAO").Value) Then
                    txt_VlDesconto.Text = .Fields("VL_DESCONTO_ADICAO").Value
                End If

                If IsNumeric(.Fields("VL_PIS").Value) Then
                    txt_VlPis.Text = .Fields("VL_PIS").Value
                End If

                If IsNumeric(.Fields("VL_COFINS").Value) Then
                    txt_VlCofins.Text = .Fields("VL_COFINS").Value
                End If

                If IsNumeric(.Fields("VL_BASE_PIS").Value) Then
                    txt_VlBase_PIS.Text = .Fields("VL_BASE_PIS").Value
                End If

                If IsNumeric(.Fields("VL_BASE_COFINS").Value) Then
                    txt_VlBase_Cofins.Text = .Fields("VL_BASE_COFINS").Value
                End If

                If IsNumeric(.Fields("VL_OUTRAS").Value) Then
                    txt_VlOutras.Text = .Fields("VL_OUTRAS").Value
                End If

                If Not IsDBNull(.Fields("CD_FABRICANTE").Value) Then
                    txt_CodImportador.Text = .Fields("CD_FABRICANTE").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                '---------------------------------------------------------
                ' Atualiza Relacionamentos
                '---------------------------------------------------------
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' DS_LOGIN and DS_LOGINAT are view columns that Gravar never writes; they only
                ' fill the two user labels.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

            End With
            '---------------------------------------------------------
            ' Ajusta Formulario
            '---------------------------------------------------------
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Prepares the form for a new addition. Comando 0 is the user path: Novo must be enabled and
    ''' unsaved input is offered for saving. Comando 2, used after a delete, skips both checks and
    ''' closes TbImportacao. Both end with Type_Cast and insert state.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            '---------------------------------------------------------
            ' Verifica se Habilita Nova Venda
            '---------------------------------------------------------
            If Comando = 0 Then
                ' Load calls Novo(0) too, so at load this same check applies and the form only
                ' enters insert state when btn_Novo is enabled at that moment.
                If Not btn_Novo.Enabled Then
                    Exit Sub
                End If
                ' A disabled Editar signals insert or edit state, meaning input that may not be
                ' saved yet.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If
            '---------------------------------------------------------
            ' Fecha Despesas para Inserir Novo
            '---------------------------------------------------------
            If Comando = 2 Then
                ' With the recordset closed, the next Gravar opens the zero-key query and appends
                ' instead of updating the row Localizar had loaded.
                With TbImportacao
                    If .State = 1 Then
                        .Close()
                    End If
                End With
            End If
            '---------------------------------------------------------
            ' Atualiza Formulario
            '---------------------------------------------------------
            Type_Cast(Me)
            ' Controla_Botoes(1) also proposes the next item number and resets the change-log
            ' snapshots.
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the note header and the declaration number from the parent forms into this form's
    ''' header fields. Localizar, Excluir and Atualiza_Item build their queries from ed_Nota and
    ''' ed_Declaracao set here, so Load calls this before any lookup.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ' ed_Nota takes the note code from frm_Outras_Notas.lbl_Cod, the same value Excluir
            ' passes to the tax and total procedures.
            ed_Nota.Text = frm_Outras_Notas.lbl_Cod.Text
            ed_Fornecedor.Text = frm_Outras_Notas.txt_Entidade.Text
            lbl_Fornecedor.Text = frm_Outras_Notas.lbl_Entidade.Text

            ed_Documento.Text = frm_Outras_Notas.ed_Documento.Text
            ed_Especie.Text = frm_Outras_Notas.txt_Especie.Text
            ed_DtEmissao.Text = frm_Outras_Notas.txt_DtEmissao.Text

            ed_Usuario.Text = frm_Outras_Notas.lbl_Usuario.Text

            ed_Declaracao.Text = frm_Outras_Notas_Declaracao_Importacao.txt_NrDeclaracao.Text

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Normalizes the six amount fields: text that is not numeric becomes 0, then each is rewritten
    ''' with the Standard named format, which shows two decimals and digit grouping. Example: "abc"
    ''' becomes 0 and then "0.00" in a dot-decimal culture, and "1234.5" becomes "1,234.50". Gravar
    ''' depends on this before its CDbl calls.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Empty text also fails IsNumeric, so a cleared field is saved as zero.
            If Not IsNumeric(txt_VlDesconto.Text) Then
                txt_VlDesconto.Text = 0
            End If

            If Not IsNumeric(txt_VlPis.Text) Then
                txt_VlPis.Text = 0
            End If

            If Not IsNumeric(txt_VlCofins.Text) Then
                txt_VlCofins.Text = 0
            End If

            If Not IsNumeric(txt_VlBase_PIS.Text) Then
                txt_VlBase_PIS.Text = 0
            End If

            If Not IsNumeric(txt_VlBase_Cofins.Text) Then
                txt_VlBase_Cofins.Text = 0
            End If

            If Not IsNumeric(txt_VlOutras.Text) Then
                txt_VlOutras.Text = 0
            End If

            ' Formatting comes after the zero fill, so every value handed to Format is numeric
            ' text.
            txt_VlDesconto.Text = Format(txt_VlDesconto.Text, "Standard")
            txt_VlPis.Text = Format(txt_VlPis.Text, "Standard")
            txt_VlCofins.Text = Format(txt_VlCofins.Text, "Standard")
            txt_VlBase_PIS.Text = Format(txt_VlBase_PIS.Text, "Standard")
            txt_VlBase_Cofins.Text = Format(txt_VlBase_Cofins.Text, "Standard")
            txt_VlOutras.Text = Format(txt_VlOutras.Text, "Standard")

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Rebinds the grid to every addition row of the parent form's note, across all its
    ''' declarations, with a fresh DataSet on each call. When Linha_Atual is above 0 that row is
    ''' selected again, so after a save or delete the user stays near the same row.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            '-----------------------------------------------------------------------------------------
            ' Configura Variáveis
            '-----------------------------------------------------------------------------------------
            Dim Ds_Pesquisa As DataSet = New DataSet
            Dim Bs_Dados As BindingSource = New BindingSource
            Dim Ds_Comando As String
            Dim Texto As String
            '-----------------------------------------------------------------------------------------
            ' Monta Pesquisa
            '-----------------------------------------------------------------------------------------
            Ds_Comando = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES WHERE (CD_NOTA = " + Codigo_Numerico(frm_Outras_Notas_Declaracao_Importacao.ed_Nota.Text) + ")"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia()
            '-----------------------------------------------------------------------------------------
            ' Cria DataSet com os Itens da Venda
            '-----------------------------------------------------------------------------------------
            Set_Data_Pesquisa(Ds_Comando, Ds_Pesquisa, "SEL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES")
            '-----------------------------------------------------------------------------------------
            ' Carrega Objetos
            '-----------------------------------------------------------------------------------------
            Bs_Dados.DataSource = Ds_Pesquisa
            ' If Set_Data_Pesquisa did not create a table with the view's name, Tables returns
            ' Nothing and reading TableName throws, which the Catch reports.
            Bs_Dados.DataMember = Ds_Pesquisa.Tables("SEL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES").TableName
            '-----------------------------------------------------------------------------------------
            ' Carrega Grid
            '-----------------------------------------------------------------------------------------
            Me.dgv_Detalhamento.DataSource = Bs_Dados
            '-----------------------------------------------------------------------------------------
            ' Verifica se Algum Registro Foi Localizado
            '-----------------------------------------------------------------------------------------
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Index 0 is the first row and needs no reselection.
                If Linha_Atual > 0 Then
                    ' The first row is deselected explicitly so only the remembered row stays
                    ' highlighted.
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Loading_Fim()
            '-----------------------------------------------------------------------------------------
            ' Finaliza
            '-----------------------------------------------------------------------------------------
            Texto = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Closes gaps in item numbers for the current note and declaration by numbering the rows 1, 2,
    ''' 3 in their existing CD_ITEM order, one UPDATE per row keyed by CD_ID, and then reloads the
    ''' grid. Example: items 1, 2 and 4 left after deleting 3 become 1, 2 and 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            '-----------------------------------------------------------------------------------------
            ' Declaração de Variaveis
            '-----------------------------------------------------------------------------------------
            Dim Recordset As Recordset = New Recordset
            Dim Cont As Integer
            Dim Sql As String
            '-----------------------------------------------------------------------------------------
            With Recordset
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is the client-side cursor location, so the rows are fetched into a local copy:
                ' RecordCount is filled in, and the UPDATEs sent through the connection do not
                ' disturb the loop's position.
                .CursorLocation = 3
                '-----------------------------------------------------------------------------------------
                ' Executa
                '-----------------------------------------------------------------------------------------
                Sql = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES WHERE (CD_NOTA = " + Codigo_Numerico(ed_Nota.Text) + ") AND (CD_DECLARACAO = " + Codigo_Numerico(ed_Declaracao.Text) + ") ORDER BY CD_ITEM"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Recordset, Sql)

                Sql = String.Empty
                '-----------------------------------------------------------------------------------------
                'Altera a Numeração
                '-----------------------------------------------------------------------------------------
                If .RecordCount > 0 Then
                    ' Cont starts at 1 on every call, so the new numbers depend only on the order
                    ' of the old ones, not on their values.
                    Cont = 1
                    .MoveFirst()
                    While Not .EOF
                        ' Rows are addressed by CD_ID rather than by item, so two rows briefly
                        ' sharing an item number during the loop cannot misdirect an update.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES SET CD_ITEM = " & Cont & " WHERE (CD_ID = " & .Fields("CD_ID").Value & ")")
                        Cont = Cont + 1
                        .MoveNext()
                    End While
                End If

                .Close()
            End With
            '-----------------------------------------------------------------------------------------
            ' Finaliza
            '-----------------------------------------------------------------------------------------
            Recordset = Nothing

            ' Reloading here shows the new numbers; Linha_Atual, already lowered by Excluir,
            ' decides which row gets selected.
            Carrega_Grid_Itens()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Turning off column generation makes the grid show only the columns defined on the form; Load
    ''' calls this before the first Carrega_Grid_Itens binds data.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            '-------------------------------------------------
            ' Ajusta Grid
            '-------------------------------------------------
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Normalizes an integer given as text before it is spliced into SQL: surrounding spaces and a
    ''' leading sign are accepted, anything else throws. Example: " 0042 " gives "42" and "-7" gives
    ''' "-7", while "12.5", "1,000", "" or a value beyond the Long range throw FormatException or
    ''' OverflowException, which the caller's Catch reports.
    ''' </summary>
    Private Function Codigo_Numerico(ByVal Texto As String) As String
        Return Long.Parse(Texto, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
    '-----------------------------------------------------------------------------------------
    ' Rotinas de Tela
    '-----------------------------------------------------------------------------------------
    Private Sub frm_Outras_Notas_Declaracao_Importacao_Adicao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Both recordsets are closed only when open (State 1), since Close on a closed ADO
        ' recordset raises an error; the form is then released through Libera_Form.
        Try
            '-------------------------------------------------
            ' Fecha Recordsets
            '-------------------------------------------------
            If TbImportacao.State = 1 Then
                TbImportacao.Close()
            End If
            TbImportacao = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing
            '-------------------------------------------------
            ' Libera Memória
            '-------------------------------------------------
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' For users with alter permission, offers to save unsaved input before closing. Cancel keeps
    ''' the form open, Yes runs Gravar and No clears the error icons; unless Cancel was chosen, the
    ''' close is then blocked whenever Verifica_ErrorProvider still reports an error, so a save that
    ''' fails validation keeps the form open.
    ''' </summary>
    Private Sub frm_Outras_Notas_Declaracao_Importacao_Adicao_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            '-------------------------------------------------
            ' Trata se Pode Salvar
            '-------------------------------------------------
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                ' A disabled Editar means insert or edit state, the only states in which the save
                ' prompt appears.
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text + " não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent itself is closing, the form is disposed right
                            ' away.
                            If (e.CloseReason = CloseReason.MdiFormClosing) Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                '-------------------------------------------------
                ' Finaliza
                '-------------------------------------------------
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Command dispatcher for shortcut keys and for the toolbar buttons, which send the same keys:
    ''' the matching routine runs only when Shift is not held, and each branch exits after its
    ''' command, so one key press runs at most one command.
    ''' </summary>
    Private Sub frm_Outras_Notas_Declaracao_Importacao_Adicao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            '-------------------------------------------------
            ' Nova
            '-------------------------------------------------
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_NrAdicao.Enabled = True Then
                    txt_NrAdicao.Focus()
                End If
                Exit Sub
            End If
            '-------------------------------------------------
            ' Salvar
            '-------------------------------------------------
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If
            '-------------------------------------------------
            ' Imprimir
            '-------------------------------------------------
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
                Exit Sub
            End If
            '-------------------------------------------------
            ' Editar
            '-------------------------------------------------
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If
            '-------------------------------------------------
            ' Excluir
            '-------------------------------------------------
            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If
            '-------------------------------------------------
            ' Cancelar
            '-------------------------------------------------
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to the addition number before Cancelar reloads or clears the screen.
                If txt_NrAdicao.Enabled = True Then
                    txt_NrAdicao.Focus()
                End If
                Cancelar()
                Exit Sub
            End If
            '-------------------------------------------------
            ' Informações de Tabelas
            '-------------------------------------------------
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES", "SEL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES")
                Exit Sub
            End If
            '-------------------------------------------------
            ' Sair
            '-------------------------------------------------
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Enter_Tab receives every key pressed on the form, so Enter moves between fields like Tab.
    ''' </summary>
    Private Sub frm_Outras_Notas_Declaracao_Importacao_Adicao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            '------------------------------------------
            ' Envia a Tecla TAB ao Pressionar Enter
            '------------------------------------------
            Enter_Tab(Me, e)
            '------------------------------------------
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters here: permissions first because Controla_Botoes reads them, the recordset
    ''' connection and client cursor before anything opens it, header fields before the grid and
    ''' lookups, and Novo(0) last to put the form into insert state.
    ''' </summary>
    Private Sub frm_Outras_Notas_Declaracao_Importacao_Adicao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '-------------------------------------------------------
            ' Permissões
            '-------------------------------------------------------
            Get_Permissao_Usuario(TbPermissoes, Me)
            '-------------------------------------------------------
            ' Dicas
            '-------------------------------------------------------
            Dicas_BarraMenu(Me, bar_Menu)
            '-------------------------------------------------------
            ' Carrega Imagens
            '-------------------------------------------------------
            Carrega_Imagens()
            '-------------------------------------------------------
            ' Carrega Configuração de Formulário
            '-------------------------------------------------------
            Carrega_Configuracoes_Formulario(Me)
            '-------------------------------------------------------
            ' Inicializa Recordsets
            '-------------------------------------------------------
            Cria_TxtFoco(Me)
            '-------------------------------------------------------
            TbImportacao.ActiveConnection = ConexaoBd.CnBanco
            TbImportacao.CursorLocation = 3
            '-------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Documento."
            Application.DoEvents()

            ' X_Nota_Importacao is read for the note's document type on frm_Outras_Notas; a type
            ' code that is not an integer makes Codigo_Numerico throw, and the Catch then skips
            ' the rest of Load.
            X_Nota_Importacao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_NOTA_IMPORTACAO", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " + Codigo_Numerico(frm_Outras_Notas.txt_TipoDoc.Text) + " AND X_ATIVO = 1")
            '-------------------------------------------------------
            ' Configura Objeto
            '-------------------------------------------------------
            Alinha_Header()
            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()
            Formata_Campos()
            '-------------------------------------------------------
            Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    '-----------------------------------------------------------------------------------------
    ' Rotina da Tela
    '-----------------------------------------------------------------------------------------
    Private Sub txt_NrAdicao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrAdicao.GotFocus
        ' ComFocus receives the field and its hint text on entry, and SemFocus is called with 1 on
        ' exit; the same pair is wired for each editable field below.
        ComFocus(Me, txt_NrAdicao, "Número do Documento de Importação.")
    End Sub
    Private Sub txt_NrAdicao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrAdicao.KeyPress
        ' Letras receives each typed character and its return value replaces it, so whatever
        ' Letras returns is what reaches the field.
        e.KeyChar = Letras(e.KeyChar)
    End Sub
    Private Sub txt_NrAdicao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrAdicao.LostFocus
        SemFocus(Me, txt_NrAdicao, 1)
    End Sub
    Private Sub txt_CodImportador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodImportador.GotFocus
        ComFocus(Me, txt_CodImportador, "Código do Importador.")
    End Sub
    Private Sub txt_CodImportador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodImportador.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub
    Private Sub txt_CodImportador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodImportador.LostFocus
        SemFocus(Me, txt_CodImportador, 1)
    End Sub
    ''' <summary>
    ''' Toolbar buttons do not call the routines directly; each sends the key configured for its
    ''' command, so clicks and shortcuts go through the same KeyDown checks.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' This form's name is stored in the shared frm_Chamou before the search key is sent;
            ' no other button sets it.
            frm_Chamou = Me.Name
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' When opened with frm_Nome "CHAMOU_CADASTRO" and a pending Codigo_Pesquisado, the requested
    ''' item is loaded and the form is not maximized. Otherwise the form is maximized, and notes
    ''' with status 2 or 99, which Alterar refuses to edit, open on item 1 and switch to consult
    ''' state once a row is found.
    ''' </summary>
    Private Sub frm_Outras_Notas_Declaracao_Importacao_Adicao_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            '--------------------------------------------------------------
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select

            Me.WindowState = FormWindowState.Maximized
            '-------------------------------------------------------
            If frm_Outras_Notas.ed_Status.Text = 2 Or frm_Outras_Notas.ed_Status.Text = 99 Then
                Codigo_Pesquisado = 1
                Localizar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' The clicked row's item number becomes the lookup key, and its index is remembered so
            ' later grid reloads select it again.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_VlDesconto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlDesconto.GotFocus
        ComFocus(Me, txt_VlDesconto, "Valor do Desconto da Adição.")
    End Sub
    Private Sub txt_VlDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        ' The character is passed to NumerosD as its code together with the field's current text,
        ' and the returned code replaces the keystroke; ActiveControl is this field while it has
        ' focus.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_VlDesconto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlDesconto.LostFocus
        SemFocus(Me, txt_VlDesconto, 1)
    End Sub
    Private Sub txt_VlDesconto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlDesconto.Validating
        Try
            ' Text equal to txt_DescCampo skips reformatting; any other text reformats all six
            ' amount fields, not just this one.
            If txt_VlDesconto.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Only a numeric lbl_ID, meaning a saved row, opens the history search; frm_Nome is set to
    ''' this form's name first.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub
    ''' <summary>
    ''' Required-field check: empty text is flagged, text equal to txt_DescCampo is left alone,
    ''' whitespace-only text is flagged, and anything else clears the icon by setting an empty
    ''' message. Example: "  " passes the first test, trims to "" and is flagged. e.Cancel is never
    ''' set, so focus can leave the field while the icon stays.
    ''' </summary>
    Private Sub txt_NrSequencial_Adicao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrSequencial_Adicao.Validating
        Try
            If txt_NrSequencial_Adicao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrSequencial_Adicao, "Sequencial da Adição é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_NrSequencial_Adicao.Text = txt_DescCampo Then
                Exit Sub
            End If

            If Trim(txt_NrSequencial_Adicao.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrSequencial_Adicao, "Sequencial da Adição é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrSequencial_Adicao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The addition number follows the same order of checks as the sequence number above.
    ''' </summary>
    Private Sub txt_NrAdicao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrAdicao.Validating
        Try
            If txt_NrAdicao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrAdicao, "Número da Adição é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_NrAdicao.Text = txt_DescCampo Then
                Exit Sub
            End If

            If Trim(txt_NrAdicao.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrAdicao, "Número da Adição é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrAdicao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The manufacturer code follows the same order of checks; its error blocks Gravar through the
    ''' shared ErrorProvider, not by holding focus.
    ''' </summary>
    Private Sub txt_CodImportador_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CodImportador.Validating
        Try
            If txt_CodImportador.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CodImportador, "Código do Fabricante é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_CodImportador.Text = txt_DescCampo Then
                Exit Sub
            End If

            If Trim(txt_CodImportador.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CodImportador, "Código do Fabricante é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_CodImportador, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_VlPis_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlPis.GotFocus
        ComFocus(Me, txt_VlPis, "Valor do Pis.")
    End Sub
    Private Sub txt_VlPis_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlPis.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_VlPis_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlPis.LostFocus
        SemFocus(Me, txt_VlPis, 1)
    End Sub
    ''' <summary>
    ''' As with the discount, leaving the PIS field with changed text reformats every amount field.
    ''' </summary>
    Private Sub txt_VlPis_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlPis.Validating
        Try
            If txt_VlPis.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_VlCofins_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCofins.GotFocus
        ComFocus(Me, txt_VlCofins, "Valor do Cofins.")
    End Sub
    Private Sub txt_VlCofins_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCofins.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_VlCofins_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCofins.LostFocus
        SemFocus(Me, txt_VlCofins, 1)
    End Sub
    Private Sub txt_VlCofins_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlCofins.Validating
        Try
            If txt_VlCofins.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_VlOutras_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlOutras.GotFocus
        ComFocus(Me, txt_VlOutras, "Valor de Outras.")
    End Sub
    Private Sub txt_VlOutras_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlOutras.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_VlOutras_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlOutras.LostFocus
        SemFocus(Me, txt_VlOutras, 1)
    End Sub
    Private Sub txt_VlOutras_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlOutras.Validating
        Try
            If txt_VlOutras.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_VlBase_PIS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_PIS.GotFocus
        ComFocus(Me, txt_VlBase_PIS, "Valor da Base do Pis.")
    End Sub
    Private Sub txt_VlBase_PIS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlBase_PIS.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_VlBase_PIS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_PIS.LostFocus
        SemFocus(Me, txt_VlBase_PIS, 1)
    End Sub
    Private Sub txt_VlBase_PIS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlBase_PIS.Validating
        Try
            If txt_VlBase_PIS.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_VlBase_Cofins_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_Cofins.GotFocus
        ComFocus(Me, txt_VlBase_Cofins, "Valor da Base do Cofins.")
    End Sub
    Private Sub txt_VlBase_Cofins_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlBase_Cofins.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_VlBase_Cofins_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_Cofins.LostFocus
        SemFocus(Me, txt_VlBase_Cofins, 1)
    End Sub
    ''' <summary>
    ''' The COFINS base follows the same rule: any amount field whose Validating runs reformats all
    ''' six, ahead of the Formata_Campos call Gravar makes before saving.
    ''' </summary>
    Private Sub txt_VlBase_Cofins_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlBase_Cofins.Validating
        Try
            If txt_VlBase_Cofins.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
End Class
