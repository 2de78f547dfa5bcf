' Edits the agricultural data attached to the invoice record currently open in frm_Outras_Notas.
' The screen has two parts: one row of TBL_OUTRAS_NOTAS_INFORMACOES_AGROPECUARIAS, held in an
' ADODB recordset and written by Gravar, and a grid of TBL_DEFENSIVOS_AGRICOLAS rows, each written
' to the database at once by SalvarDefensivo or the grid buttons. The toolbar buttons send
' hotkeys, and the KeyDown handler routes those keys to Novo, Gravar, Alterar, Excluir and
' Cancelar, which then call Controla_Botoes to set new (1), edit (3) or view (4) mode from the
' permission recordset. Localizar runs only after a caller sets the shared Codigo_Pesquisado.
' Defensivos inserted since the last save are tracked so that cancelling or closing can delete
' them.
Imports System.ComponentModel
Imports System.Text
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento
Imports Mivorio.Empresarial.BD
Imports Ninject
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.DBO

Public Class frm_Outras_Notas_Dados_Agropecuarios
    ''' <summary>
    ''' Load gives this recordset its connection and a client-side cursor. Localizar reopens it
    ''' filtered by the current lancamento. Gravar reuses that open row for an update, or opens a
    ''' query on CD_LANCAMENTO = 0 to host an AddNew.
    ''' </summary>
    Dim TabelaDadosAgropecuarios As New ADODB.Recordset
    ''' <summary>
    ''' Get_Permissao_Usuario fills this recordset in Load. Controla_Botoes and FormClosing read its
    ''' X_INCLUIR, X_ALTERAR and X_EXCLUIR fields, so it must be filled before either of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Screen snapshots taken by Carrega_Vetor_Dados_Tela. A length of 1 means no snapshot has been
    ''' taken yet since the form opened or mode 1 last reset them.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' CD_IDs of defensivos written to the database since the last successful Gravar. Cancelar and
    ''' FormClosing delete these through ApagarDefensivosPendentes when the user discards, and
    ''' Gravar clears the list so they become permanent.
    ''' </summary>
    Private _defensivosInseridos As New List(Of Integer)
    ''' <summary>
    ''' Zero makes the next SalvarDefensivo insert a row. A non-zero CD_ID, set by the grid's edit
    ''' button, makes it update that row instead. It is reset after each save and when the row being
    ''' edited is deleted.
    ''' </summary>
    Private _idDefensivoEdicao As Integer = 0
    ''' <summary>
    ''' Both objects are created in Load. _repositorio runs the raw SQL built by SalvarDefensivo,
    ''' and _contexto queries DefensivoAgricola objects for the grid.
    ''' </summary>
    Private _repositorio As RepositorioBaseEmpresarial
    Private _contexto As BancoContexto
    ''' <summary>
    ''' Icons are taken by fixed position from the shared image list on frm_Principal. If the list
    ''' lacks any of these indexes, an exception is raised and reported through Trata_Erros, and the
    ''' remaining buttons keep their current images.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 1 prepares a new record, 3 unlocks the current record for editing, and 4 shows it
    ''' read-only and records the audit snapshot. Any other value changes nothing unless the user
    ''' has no permissions at all.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            System.Windows.Forms.Application.DoEvents()
            ' A user with none of the three permissions always gets a locked screen, whatever
            ' Comando is.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            ' Habilita_Campo takes 1 where saving is allowed and 2 where the
                            ' screen is locked.
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If


                        ' Clearing both snapshots makes the next mode-4 pass only take a baseline
                        ' instead of passing Grava_Vetor_Dados_Tela a comparison against a
                        ' different record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' In new mode the header fields are copied again from the parent invoice
                        ' form, so txtLancamento keeps pointing at the invoice being edited.
                        Call Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()

                    Case 3
                        ' Without X_ALTERAR the buttons and fields stay as they were, so edit mode
                        ' is never entered.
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

                        ' Each view pass takes a fresh snapshot. Once an earlier snapshot exists,
                        ' both snapshots go to Grava_Vetor_Dados_Tela keyed by table name and
                        ' txtLancamento. The first pass after opening only stores the baseline.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_OUTRAS_NOTAS_INFORMACOES_AGROPECUARIAS", txtLancamento.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline that the next view pass
                        ' compares against.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Editing is refused when the first three characters of the parent invoice's NF-e status are
    ''' 100, 101, 301 or 302, with the messages naming authorised, cancelled and denied. A disabled
    ''' edit button also makes the call a no-op, which covers both an edit already in progress and a
    ''' missing permission.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Mid$(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "100" Then
                MsgBox("Não é Possível Alterar uma NF-e Autorizada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            Else
                If Mid$(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "101" Then
                    MsgBox("Não é Possível Alterar uma NF-e Cancelada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Else
                    If Mid$(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "301" Or Mid$(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "302" Then
                        MsgBox("Não é Possível Alterar uma NF-e Denegada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    Else
                        If btn_Editar.Enabled = False Then Exit Sub

                        Call Controla_Botoes(3)
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A numeric txtLancamento means a parent invoice exists. In that case any pending defensivos
    ''' are resolved first and the row is then reloaded from the database. Otherwise the screen is
    ''' reset to new mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(txtLancamento.Text) Then
                If _defensivosInseridos.Count > 0 Then
                    Select Case MsgBox("Existem defensivos agrícolas não salvos." & vbCr & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            Exit Sub

                        Case MsgBoxResult.Yes
                            ' Gravar clears the pending list and reloads the row itself, so the
                            ' method returns here instead of falling through to another Localizar.
                            Call Gravar(0)
                            Exit Sub

                        Case MsgBoxResult.No
                            ' Descarta os defensivos inseridos sem salvar
                            ApagarDefensivosPendentes()
                            Call CarregaGridDefensivos()
                    End Select
                End If

                ' Localizar only runs when Codigo_Pesquisado is set. It queries by txtLancamento,
                ' so this reload shows the saved state and drops unsaved screen changes.
                Codigo_Pesquisado = txtLancamento.Text
                Call Localizar()

            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Works only when the delete button is enabled, meaning new or edit mode with the right
    ''' permission. Both branches end in new mode with the recordset closed.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            Application.DoEvents()

            ' A numeric lblID means the agricultural row was loaded or saved, so a database row
            ' with that CD_ID exists.
            If IsNumeric(lblID.Text) Then

                If MsgBox("Confirma Exclusão da Informação Agropecuária ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Call Loading_Inicia(False)

                ' The agricultural row is deleted by its id. All defensivos of the lancamento are
                ' then deleted, not only the pending ones.
                Call Deleta_Dados("TBL_OUTRAS_NOTAS_INFORMACOES_AGROPECUARIAS", "CD_ID = " & lblID.Text)
                Call Deleta_Dados("TBL_DEFENSIVOS_AGRICOLAS", "CD_LANCAMENTO_OUTRAS = " & txtLancamento.Text)
                Linha_Atual -= 1

            Else
                ' ESTÁ SENDO EXCLUÍDO UM REGISTRO QUE AINDA NÃO FOI GRAVADO NO BANCO DE DADOS, CASO UM USUÁRIO CLIQUE NO EXCLUIR ACIDENTALMENTE SEM TER CADASTRADO NADA
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                ' Nothing was saved for the agricultural row, but defensivos may already have been
                ' written for this lancamento by SalvarDefensivo. This removes them too.
                Call Deleta_Dados("TBL_DEFENSIVOS_AGRICOLAS", "CD_LANCAMENTO_OUTRAS = " & txtLancamento.Text)
            End If

            Call CarregaGridDefensivos()
            ' Novo(2) closes the recordset so the next Gravar opens an empty one for AddNew.
            Call Novo(2)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the agricultural row. On success it makes pending defensivos permanent and reloads the
    ''' record in view mode, and it returns early while any field still shows a validation error.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Tabbing out of the focused field fires its Validating handler. DoEvents lets that
            ' run before the ErrorProvider is checked.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Call Application.DoEvents()

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Call Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Tabela As String

            ' The empty query is opened when the recordset is closed, or when it still holds a
            ' previously viewed row while lblID shows no saved id. That keeps AddNew from touching
            ' the other row. When lblID is numeric and the recordset is open, the current row from
            ' Localizar is updated in place.
            If TabelaDadosAgropecuarios.State = 0 Then
                Tabela = "SELECT * FROM DBO.TBL_OUTRAS_NOTAS_INFORMACOES_AGROPECUARIAS WHERE (CD_LANCAMENTO = 0)"
                TabelaDadosAgropecuarios.Open(Tabela, , 2, 2)
                Tabela = String.Empty
            ElseIf Not IsNumeric(lblID.Text) Then
                TabelaDadosAgropecuarios.Close()
                Tabela = "SELECT * FROM DBO.TBL_OUTRAS_NOTAS_INFORMACOES_AGROPECUARIAS WHERE (CD_LANCAMENTO = 0)"
                TabelaDadosAgropecuarios.Open(Tabela, , 2, 2)
                Tabela = String.Empty
            End If


            ' INSERE UM NOVO REGISTRO
            If Not IsNumeric(lblID.Text) Then
                TabelaDadosAgropecuarios.AddNew()
                ' lblID receives the Busca_MaxItem result limited to the parent's lbl_Cod. From
                ' then on IsNumeric(lblID) makes later saves and deletes treat the record as
                ' existing.
                lblID.Text = Busca_MaxItem("CD_ID", "TBL_OUTRAS_NOTAS_INFORMACOES_AGROPECUARIAS", "CD_LANCAMENTO = " & frm_Outras_Notas.lbl_Cod.Text)
                TabelaDadosAgropecuarios.Fields("CD_USUARIO").Value = Codigo_Usuario
                TabelaDadosAgropecuarios.Fields("DT_CADASTRO").Value = Now.Date
            End If

            TabelaDadosAgropecuarios.Fields("CD_LANCAMENTO").Value = txtLancamento.Text
            TabelaDadosAgropecuarios.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            TabelaDadosAgropecuarios.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

            ' The position in the combo is stored directly, with position 0 meaning no value. For
            ' example, choosing the third entry stores 2, and Localizar sets SelectedIndex back
            ' from that number.
            If cmbTipoGuia.SelectedIndex > 0 Then
                TabelaDadosAgropecuarios.Fields("NR_TIPO_GUIA").Value = cmbTipoGuia.SelectedIndex
            Else
                TabelaDadosAgropecuarios.Fields("NR_TIPO_GUIA").Value = Nothing
            End If

            ' Each optional input assigns Nothing when blank instead of an empty string.
            If cmbUF.Text <> "" Then
                TabelaDadosAgropecuarios.Fields("DS_UF").Value = cmbUF.Text
            Else
                TabelaDadosAgropecuarios.Fields("DS_UF").Value = Nothing
            End If

            If (txtSerieGuia.Text <> "") Then
                TabelaDadosAgropecuarios.Fields("DS_SERIE_GUIA").Value = txtSerieGuia.Text
            Else
                TabelaDadosAgropecuarios.Fields("DS_SERIE_GUIA").Value = Nothing
            End If

            If (txtNumeroGuia.Text <> "") Then
                TabelaDadosAgropecuarios.Fields("NR_GUIA").Value = txtNumeroGuia.Text
            Else
                TabelaDadosAgropecuarios.Fields("NR_GUIA").Value = Nothing
            End If

            ' The single Update commits all field assignments made above, for the new or the
            ' existing row alike.
            TabelaDadosAgropecuarios.Update()

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' The defensivos already written now belong to a saved record, so they are no longer
            ' candidates for discard.
            _defensivosInseridos.Clear()

            Codigo_Pesquisado = txtLancamento.Text
            Call Localizar()

        Catch ex As Exception
            ' The pending edit is undone only when the recordset is open and positioned on a row,
            ' so the error handler does not itself fail on an empty or closed set.
            If TabelaDadosAgropecuarios.State = 1 AndAlso Not TabelaDadosAgropecuarios.BOF AndAlso Not TabelaDadosAgropecuarios.EOF Then TabelaDadosAgropecuarios.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the agricultural row for txtLancamento into the screen and always ends in view mode.
    ''' Callers must set Codigo_Pesquisado first, and this method clears it.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = Nothing Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Call Application.DoEvents()

            Call Loading_Inicia(False)

            If TabelaDadosAgropecuarios.State = 1 Then TabelaDadosAgropecuarios.Close()

            Dim Tabela As String

            ' The filter uses txtLancamento, not Codigo_Pesquisado. The shared variable acts only
            ' as a trigger here.
            Tabela = "SELECT * FROM DBO.TBL_OUTRAS_NOTAS_INFORMACOES_AGROPECUARIAS WHERE (CD_LANCAMENTO = " & txtLancamento.Text & ")"
            TabelaDadosAgropecuarios.Open(Tabela, , 2, 2)
            ' Clearing the trigger means a later call that did not set it again exits at the first
            ' check.
            Codigo_Pesquisado = Nothing
            Tabela = String.Empty

            ' With no saved row, the screen still switches to view mode and keeps whatever the
            ' controls held.
            If (TabelaDadosAgropecuarios.RecordCount <= 0) Then
                Call Controla_Botoes(4)
                Call Loading_Fim(False)
                Exit Sub
            End If

            ' Only columns holding a usable value are copied. A null column leaves its control
            ' with its previous text instead of blanking it.
            If IsNumeric(TabelaDadosAgropecuarios.Fields("CD_ID").Value) Then lblID.Text = TabelaDadosAgropecuarios.Fields("CD_ID").Value
            If IsDate(TabelaDadosAgropecuarios.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = TabelaDadosAgropecuarios.Fields("DT_CADASTRO").Value
            If IsDate(TabelaDadosAgropecuarios.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = TabelaDadosAgropecuarios.Fields("DT_ATUALIZACAO").Value

            If IsDBNull(TabelaDadosAgropecuarios.Fields("NR_RECEITUARIO").Value) = False Then txtReceituario.Text = TabelaDadosAgropecuarios.Fields("NR_RECEITUARIO").Value
            If IsNumeric(TabelaDadosAgropecuarios.Fields("CD_RESPONSAVEL_TECNICO").Value) Then txtResponsavelTecnico.Text = TabelaDadosAgropecuarios.Fields("CD_RESPONSAVEL_TECNICO").Value
            If IsNumeric(TabelaDadosAgropecuarios.Fields("NR_TIPO_GUIA").Value) Then cmbTipoGuia.SelectedIndex = TabelaDadosAgropecuarios.Fields("NR_TIPO_GUIA").Value
            If IsDBNull(TabelaDadosAgropecuarios.Fields("DS_UF").Value) = False Then cmbUF.Text = TabelaDadosAgropecuarios.Fields("DS_UF").Value
            If IsDBNull(TabelaDadosAgropecuarios.Fields("DS_SERIE_GUIA").Value) = False Then txtSerieGuia.Text = TabelaDadosAgropecuarios.Fields("DS_SERIE_GUIA").Value
            If IsDBNull(TabelaDadosAgropecuarios.Fields("NR_GUIA").Value) = False Then txtNumeroGuia.Text = TabelaDadosAgropecuarios.Fields("NR_GUIA").Value

            Application.DoEvents()

            Call Controla_Botoes(4)
            Call Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Starts a new record unless the parent NF-e status blocks changes. Comando 0 comes from the
    ''' keyboard and Load, and 2 comes from Excluir.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            If Mid$(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "100" Then
                MsgBox("Não é Possível Alterar uma NF-e Autorizada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            Else
                If Mid$(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "101" Then
                    MsgBox("Não é Possível Alterar uma NF-e Cancelada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                Else
                    If Mid$(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "301" Or Mid$(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "302" Then
                        MsgBox("Não é Possível Alterar uma NF-e Denegada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                End If
            End If

            Application.DoEvents()

            ' For a Byte, Nothing equals 0, so only Novo(0) runs the button checks. A disabled
            ' edit button means a record is being entered or edited, so the user is offered a save
            ' first.
            If Comando = Nothing Then

                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If

            If Comando = 2 Then
                ' After a delete the recordset is closed, so Gravar opens the empty insert query
                ' instead of updating a row that no longer exists.
                If TabelaDadosAgropecuarios.State = 1 Then TabelaDadosAgropecuarios.Close()
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the identifying fields from the open parent invoice form. txtLancamento then becomes
    ''' the key for every query and delete this form runs.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            System.Windows.Forms.Application.DoEvents()

            Me.txtLancamento.Text = frm_Outras_Notas.lbl_Cod.Text
            Me.txtEntidade.Text = frm_Outras_Notas.txt_Entidade.Text
            Me.lblEntidade.Text = frm_Outras_Notas.lbl_Entidade.Text
            Me.txtEmissao.Text = frm_Outras_Notas.txt_DtEmissao.Text
            Me.txtUsuario.Text = frm_Outras_Notas.lbl_Usuario.Text

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Closes both recordsets before releasing the form, so later code must not touch them once the
    ''' form has closed.
    ''' </summary>
    Private Sub frm_Outras_Notas_Dados_Agropecuarios_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TabelaDadosAgropecuarios.State = 1 Then TabelaDadosAgropecuarios.Close()
            TabelaDadosAgropecuarios = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The toolbar buttons send these same hotkeys, so mouse and keyboard share one path. A key
    ''' acts only when Shift is not held.
    ''' </summary>
    Private Sub frm_Outras_Notas_Dados_Agropecuarios_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Novo registro
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then   ' gravar
                e.Handled = False
                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then     ' imprimir
                e.Handled = False

            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then       ' edição
                e.Handled = False
                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then      ' exclusão
                e.Handled = False
                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then     ' cancelamento
                e.Handled = False
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then     ' informaçoes
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_OUTRAS_NOTAS_INFORMACOES_AGROPECUARIAS", "")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then         ' sair
                e.Handled = False
                Me.Close()

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Every key press on the form goes through Enter_Tab.
    ''' </summary>
    Private Sub frm_Outras_Notas_Dados_Dados_Agropecuarios_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs after Load. It loads the saved row and the defensivos grid, sets the grid button
    ''' captions, and then tries to enter edit mode.
    ''' </summary>
    Private Sub frm_Outras_Notas_Dados_Dados_Agropecuarios_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim Nome_Formulario_Chamador As String

        Try
            Nome_Formulario_Chamador = frm_Nome

            ' When opened from a search with a positive code, the row is loaded and the method
            ' returns early. In that case the header copy, the grid load and the button captions
            ' are skipped.
            If Nome_Formulario_Chamador = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Call Localizar()
                Exit Sub
            End If

            Call Carrega_Dados_Cabecalho()

            ' The row is looked up by the parent's lancamento just copied into txtLancamento.
            Codigo_Pesquisado = txtLancamento.Text
            Call Localizar()

            CarregaGridDefensivos()

            ' Both button columns show a fixed caption on every row instead of a cell value.
            DirectCast(Me.dvgDefensivos.Columns("btnEditarDefensivo"), DataGridViewButtonColumn).UseColumnTextForButtonValue = True
            DirectCast(Me.dvgDefensivos.Columns("btnEditarDefensivo"), DataGridViewButtonColumn).Text = "Editar"
            DirectCast(Me.dvgDefensivos.Columns("btnExcluirDefensivo"), DataGridViewButtonColumn).UseColumnTextForButtonValue = True
            DirectCast(Me.dvgDefensivos.Columns("btnExcluirDefensivo"), DataGridViewButtonColumn).Text = "Excluir"

            ' Only statuses 100, 101 and 301 skip entering edit mode here. For 302, Alterar runs
            ' and shows its own denied message.
            If Mid$(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "100" OrElse Mid$(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "101" OrElse Mid$(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "301" Then Exit Sub

            Call Alterar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Permissions must be loaded before anything that calls Controla_Botoes. The client-side
    ''' cursor (3) is the setting under which ADO reports RecordCount, which Localizar and Gravar
    ''' depend on.
    ''' </summary>
    Private Sub frm_Outras_Notas_Dados_Dados_Agropecuarios_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            TabelaDadosAgropecuarios.ActiveConnection = CnBanco
            TabelaDadosAgropecuarios.CursorLocation = 3

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            _repositorio = New RepositorioBaseEmpresarial()
            ' The grid's data context is resolved from the Ninject kernel, and the repository is
            ' created directly.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()

            If Mid$(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "100" OrElse Mid$(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "101" OrElse Mid$(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "301" Then Exit Sub

            ' The form starts in new mode unless the parent invoice's status blocks changes.
            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The prompt appears only for users with X_Alterar, and only while the edit button is
    ''' disabled, meaning a record is in new or edit mode. Cancel keeps the form open, Yes saves,
    ''' and No discards the pending defensivos.
    ''' </summary>
    Private Sub frm_Outras_Notas_Dados_Dados_Agropecuarios_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes
                            Call Gravar(0)

                        Case MsgBoxResult.No
                            ApagarDefensivosPendentes()
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed right away
                            ' after the discard.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If

                ' Whatever was answered, closing is blocked while any field still shows an error,
                ' which includes a Yes whose Gravar stopped on validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each toolbar handler only sends its configured hotkey, which the form's KeyDown handler then
    ''' executes.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The change-history search opens only for a saved record. frm_Nome tells the search which
    ''' form called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lblID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Opens the entity search for the technical responsible. Both shared caller variables are set
    ''' to this form before the search is shown.
    ''' </summary>
    Private Sub btnResponsavelTecnico_Click(sender As Object, e As EventArgs) Handles btnResponsavelTecnico.Click
        Try
            frm_Nome = Me.Name
            frm_Chamou = Me.Name
            Centra_Pesquisa(frm_PesqEntidades, "frm_Responsavel_Tecnico", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each keystroke's character code is passed through Numeros, and the key is replaced by the
    ''' character it returns.
    ''' </summary>
    Private Sub txtResponsavelTecnico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtResponsavelTecnico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The configured search key opens the lookup. Enter validates every child control and, only if
    ''' all pass, saves the defensivo currently typed in.
    ''' </summary>
    Private Sub txtResponsavelTecnico_KeyDown(sender As Object, e As KeyEventArgs) Handles txtResponsavelTecnico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btnResponsavelTecnico_Click(sender, e)
            ElseIf e.KeyCode = Keys.Enter Then
                If Me.ValidateChildren() Then
                    SalvarDefensivo()
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' An empty code clears the error and the name label. A numeric code must exist in
    ''' TBL_ENTIDADES, otherwise focus is held on the field. A non-numeric code is flagged but focus
    ''' may leave, and the flag still makes Gravar refuse to save.
    ''' </summary>
    Private Sub txtResponsavelTecnico_Validating(sender As Object, e As CancelEventArgs) Handles txtResponsavelTecnico.Validating
        Try
            If Trim(txtResponsavelTecnico.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtResponsavelTecnico, "", ErrorIconAlignment.MiddleLeft)
                lblResponsavelTecnico.Text = ""
                Exit Sub
            End If

            ' When the text equals txt_DescCampo, it is neither checked nor flagged.
            If txtResponsavelTecnico.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txtResponsavelTecnico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operação."
                Call Application.DoEvents()

                Dim Tabela As ADODB.Recordset = New ADODB.Recordset
                Dim Consulta_Sql As String = ""

                With Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With

                Consulta_Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txtResponsavelTecnico.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tabela, Consulta_Sql)
                Consulta_Sql = String.Empty

                ' An unknown code keeps the error and cancels the focus change. A known one shows
                ' the entity name and clears the error.
                If Tabela.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtResponsavelTecnico, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    Me.lblResponsavelTecnico.Text = Tabela.Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtResponsavelTecnico, "", ErrorIconAlignment.MiddleLeft)
                End If

                Tabela.Close()
                Tabela = Nothing

            Else
                lblResponsavelTecnico.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txtResponsavelTecnico, "Código da Operação é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The guide number uses the same keystroke filter as the technical-responsible code.
    ''' </summary>
    Private Sub txtNumeroGuia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumeroGuia.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validates the receituário and technical-responsible inputs, then inserts or updates one
    ''' defensivo row straight away with a SQL command. The new row's id is recorded so an unsaved
    ''' record can discard it later.
    ''' </summary>
    Private Sub SalvarDefensivo()
        Try
            If String.IsNullOrEmpty(txtReceituario.Text.Trim()) Then
                MsgBox("Informe o Número do Receituário!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txtReceituario.Focus()
                Return
            ElseIf String.IsNullOrEmpty(txtResponsavelTecnico.Text.Trim()) Then
                MsgBox("Informe o Responsável Técnico.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txtResponsavelTecnico.Focus()
                Return
            End If

            ' The 20-row limit applies only to inserts, so a row can still be edited when the grid
            ' already holds 20.
            If _idDefensivoEdicao = 0 AndAlso dvgDefensivos.Rows.Count >= 20 Then
                MsgBox("Limite Máximo de 20 Defensivos Agrícolas por NF-e Atingido.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return
            ElseIf (Not IsNumeric(txtReceituario.Text)) Then
                MsgBox("O Número do Receituário deve Conter Apenas Dígitos!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txtReceituario.Focus()
                Return
            ElseIf (Not IsNumeric(txtResponsavelTecnico.Text)) Then
                MsgBox("O Código do Responsável Técnico deve Conter Apenas Dígitos!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txtResponsavelTecnico.Focus()
                Return
            End If

            Dim campos As Dictionary(Of String, Object) = New Dictionary(Of String, Object)()
            Dim comando As New StringBuilder

            ' On update the receituário is written as a quoted string and the responsible code as
            ' a bare number, and DT_ATUALIZACAO is set by the server.
            If _idDefensivoEdicao <> 0 Then
                ' UPDATE
                comando.AppendLine("UPDATE TBL_DEFENSIVOS_AGRICOLAS")
                comando.AppendLine($"SET NR_RECEITUARIO = '{txtReceituario.Text}',")
                comando.AppendLine($"    CD_RESPONSAVEL_TECNICO = {txtResponsavelTecnico.Text},")
                comando.AppendLine("    DT_ATUALIZACAO = GETDATE()")
                comando.AppendLine($"WHERE CD_ID = {_idDefensivoEdicao}")
            Else
                ' INSERT
                campos.Add("CD_LANCAMENTO_OUTRAS", txtLancamento.Text)
                ' The values are already in SQL form: the receituário is quoted and the date is
                ' the literal GETDATE(). For example, lancamento 123, receituário 45 and
                ' responsible 7 become VALUES (123,'45',7,GETDATE(),u,u), where u is
                ' Codigo_Usuario.
                campos.Add("NR_RECEITUARIO", $"'{txtReceituario.Text}'")
                campos.Add("CD_RESPONSAVEL_TECNICO", txtResponsavelTecnico.Text)
                campos.Add("DT_CADASTRO", "GETDATE()")
                campos.Add("CD_USUARIO", Codigo_Usuario)
                campos.Add("CD_USUARIOAT", Codigo_Usuario)

                ' The column list and the value list come from the same dictionary in insertion
                ' order, which keeps each value aligned with its column.
                comando.AppendLine($"INSERT INTO TBL_DEFENSIVOS_AGRICOLAS ({String.Join(",", campos.Keys)})")
                comando.AppendLine($"VALUES ({String.Join(",", campos.Values)})")
            End If

            ' The command runs immediately and independently of Gravar. That is why newly inserted
            ' ids are tracked for a possible discard.
            _repositorio.ExecutarComando(comando.ToString())

            ' Coletando os defensivos inseridos para possível futura exclusão
            If _idDefensivoEdicao = 0 Then
                ' The inserted row's id is taken as the Busca_MaxItem result for this lancamento
                ' minus one. For example, a result of 8 records id 7. A result of 1 or less
                ' records nothing.
                Dim codigo_inserido As Integer = Busca_MaxItem("CD_ID", "TBL_DEFENSIVOS_AGRICOLAS", $"CD_LANCAMENTO_OUTRAS = {txtLancamento.Text}") - 1
                If codigo_inserido > 0 Then
                    _defensivosInseridos.Add(codigo_inserido)
                End If
            End If

            ' With the edit id cleared, the next save inserts unless another row is picked for
            ' editing.
            _idDefensivoEdicao = 0 ' Limpa a edição quando salvo

            txtReceituario.Clear()
            txtResponsavelTecnico.Clear()
            lblResponsavelTecnico.Text = ""
            Call CarregaGridDefensivos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the database for the current lancamento, so it reflects immediate
    ''' inserts and deletes. Null entries are skipped, and focus returns to the receituário field
    ''' ready for the next entry.
    ''' </summary>
    Private Sub CarregaGridDefensivos()
        Try
            dvgDefensivos.Rows.Clear()
            ' The filter compares each defensivo's lancamento code with the text in txtLancamento.
            Dim defensivos = _contexto.BuscarTodosRegistros(Of DefensivoAgricola)(Function(x) x.CodigoLancamentoOutrasNotas = Me.txtLancamento.Text).ToList()

            For Each defensivo As DefensivoAgricola In defensivos
                If defensivo Is Nothing Then Continue For

                ' Cells are filled by column name, so the grid must define CD_ID, NR_RECEITUARIO,
                ' CD_RESPONSAVEL and DT_CADASTRO.
                Dim index = dvgDefensivos.Rows.Add()
                dvgDefensivos.Rows(index).Cells("CD_ID").Value = defensivo.Codigo
                dvgDefensivos.Rows(index).Cells("NR_RECEITUARIO").Value = defensivo.NumeroReceituario
                dvgDefensivos.Rows(index).Cells("CD_RESPONSAVEL").Value = defensivo.CodigoResponsavelTecnico
                dvgDefensivos.Rows(index).Cells("DT_CADASTRO").Value = defensivo.DataCadastro
            Next

            txtReceituario.Focus()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes every defensivo recorded as inserted since the last save, then empties the list and
    ''' redraws the grid. For example, ids 5 and 7 produce the filter CD_ID IN (5,7).
    ''' </summary>
    Private Sub ApagarDefensivosPendentes()
        Try
            ' Returning on an empty list avoids building an IN () filter with nothing in it.
            If _defensivosInseridos.Count = 0 Then Return

            ' Remove do banco todos os defensivos inseridos até então
            Dim ids = String.Join(",", _defensivosInseridos)
            Call Deleta_Dados("TBL_DEFENSIVOS_AGRICOLAS", $"CD_ID IN ({ids})")
            _defensivosInseridos.Clear()
            CarregaGridDefensivos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clicks on the header row (index -1) are ignored. The delete button removes the row from the
    ''' database at once, and the edit button loads the row into the input fields for
    ''' SalvarDefensivo.
    ''' </summary>
    Private Sub dvgDefensivos_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dvgDefensivos.CellClick
        Try
            If e.RowIndex < 0 Then Exit Sub

            ' The row's database id is read from its hidden CD_ID cell before the clicked column
            ' is checked.
            Dim codigoDefensivo As Integer = dvgDefensivos.Rows(e.RowIndex).Cells("CD_ID").Value

            If e.ColumnIndex = dvgDefensivos.Columns("btnExcluirDefensivo").Index Then
                If MsgBox("Confirma exclusão do defensivo agrícola?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Call Deleta_Dados("TBL_DEFENSIVOS_AGRICOLAS", $"CD_ID = {codigoDefensivo}")

                ' When the deleted row was the one being edited, the edit id is cleared so the
                ' next save inserts instead of updating a missing row.
                If _idDefensivoEdicao = codigoDefensivo Then _idDefensivoEdicao = 0

                ' Caso esteja na lista dos não salvos
                If _defensivosInseridos.Contains(codigoDefensivo) Then
                    ' A deleted pending row is dropped from the list so a later discard does not
                    ' try to delete it again.
                    _defensivosInseridos.Remove(codigoDefensivo)
                End If

                CarregaGridDefensivos()

            ElseIf e.ColumnIndex = dvgDefensivos.Columns("btnEditarDefensivo").Index Then
                ' Storing the id switches the next SalvarDefensivo from insert to update for this
                ' row.
                _idDefensivoEdicao = codigoDefensivo
                dvgDefensivos.Rows(e.RowIndex).Selected = True
                txtReceituario.Text = dvgDefensivos.Rows(e.RowIndex).Cells("NR_RECEITUARIO").Value.ToString
                txtResponsavelTecnico.Text = dvgDefensivos.Rows(e.RowIndex).Cells("CD_RESPONSAVEL").Value.ToString
                txtReceituario.Focus()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
