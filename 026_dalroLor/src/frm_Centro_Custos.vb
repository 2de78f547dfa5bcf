' A Windows Forms screen maintains cost-centre rows of TBL_CUSTOS_CENTRO_CUSTOS, keyed by code and
' company, with new, edit, save, delete, copy, search, print and change-history actions. Toolbar
' buttons do not act directly: they send the keystroke for an action, and
' frm_Centro_Custos_KeyDown dispatches it to Novo, Gravar, Localizar, Excluir and the others.
' Localizar fills the screen from one ADODB recordset, and Gravar writes back through that same
' recordset. Controla_Botoes decides which buttons and fields are active, using the permission row
' loaded at startup. Codigo_Pesquisado is the shared hand-off: callers set it, and Localizar
' consumes it and resets it to 0, so Load must run before any action that reads TbPermissoes or
' TbCentroCusto.
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Negocios
Public Class frm_Centro_Custos

    ''' <summary>
    ''' Shared recordset for the row on screen. Localizar reopens it on the view for one code and
    ''' leaves it on that row, so Gravar can update in place. Gravar opens an empty one when it is
    ''' closed, and Novo(2) and FormClosed close it.
    ''' </summary>
    Dim TbCentroCusto As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Holds the permission flags X_INCLUIR, X_ALTERAR and X_EXCLUIR, filled in Load.
    ''' Controla_Botoes, Relatorio, KeyDown and FormClosing read its fields, so it must be open
    ''' before any of them run.
    ''' </summary>
    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Name of the form that opened this one, copied from frm_Chamou in Shown. When it matches a
    ''' Case in Gravar, the saved code is written back into that form.
    ''' </summary>
    Dim frm_Detalhamento As String
    ''' <summary>
    ''' Snapshot of the screen taken on each load by Controla_Botoes(4); it is compared with
    ''' Vetor_Dados_Anterior to record changes.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Previous snapshot. A length of 1, the ReDim(0) placeholder, means there is no earlier load
    ''' to compare against, so no change is logged.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Data context resolved from the Ninject kernel in Load; Excluir uses it to look for cost
    ''' breakdown rows linked to the code.
    ''' </summary>
    Private _contexto As BancoContexto

    ''' <summary>
    ''' Reads the permission row for this form and user. When inclusion, deletion and alteration are
    ''' all denied, " - SOMENTE LEITURA" is appended to the caption.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                ' Connection and client cursor (CursorLocation 3 is adUseClient) are set before
                ' Abrir_RecordSet opens the query.
                .ActiveConnection = CnBanco
                .CursorLocation = 3

                ' Filters the permissions view by this form's Name and the current user; the check
                ' below reads the fields of the current row only.
                Dim sql As String = "SELECT * " _
                                  & "FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " _
                                  & "WHERE (DS_NOMEFORM = '" & Me.Name & "') " _
                                  & "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, sql)
                sql = vbNullString

                ' All three flags false means read only; any single true flag leaves the caption
                ' unchanged.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                    Me.Text = Me.Text & " - SOMENTE LEITURA"

                End If

            End With

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Function

    Private Sub Carrega_Imagens()

        Try

            ' Toolbar icons come from the main form's shared image list by fixed index, so
            ' reordering that list changes these icons. An index past the end of the list throws,
            ' Trata_Erros reports it, and the buttons after it get no icon.
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)                               ' Novo
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)                             ' Editar
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)                            ' Excluir
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)                          ' Pesquisar
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)                           ' Imprimir
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)                             ' Salvar
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)                           ' Cancelar
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)                              ' Ajuda
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)                         ' Informação
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)                               ' Sair
            Me.btn_Copiar.Image = frm_Principal.img_Menus.Images(31)                            ' Copiar
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub Controla_Botoes(ByVal Comando As Byte)        ' 1 - Novo - 2 - Cancelar - 3 - Editar - 4 - Navegação de Tabela

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With none of the three permissions, every mode ends the same way: Habilita_Campo
            ' mode 2, and New, Save, Edit and Delete disabled, whatever Comando says.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False

            Else

                ' Mode 1 prepares a new record, 3 opens the loaded record for editing, and 4
                ' settles the screen after a load and logs changes. Comando 2 matches no Case, so
                ' only the status text changes.
                Select Case Comando

                    Case 1

                        ' Without X_INCLUIR the screen still resets for a new record, but it stays
                        ' in Habilita_Campo mode 2 with Save off, so nothing typed can be saved.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True

                        Else

                            Call Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False

                        End If

                        ' Resetting both snapshots to one element means the first load after a new
                        ' record has nothing to compare against and logs no change.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True
                        ' X_ATIVO is stored as this combo's index, so a new record defaults to
                        ' stored value 1 unless the user changes it.
                        Me.cmb_Ativa.SelectedIndex = 1

                        frm_Principal.ErrorProvider.Clear()

                    Case 3    ' Botão Editar

                        ' Without X_ALTERAR this case changes nothing, and the screen keeps its
                        ' read-only state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then

                                Me.btn_Excluir.Enabled = True

                            Else

                                Me.btn_Excluir.Enabled = False

                            End If

                            Me.btn_Cancelar.Enabled = True

                        End If

                    Case 4    ' Botão Grid

                        ' After a load the fields are put back into Habilita_Campo mode 2, and
                        ' Edit must be pressed before changing them.
                        Call Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Me.btn_Novo.Enabled = True

                        Else

                            Me.btn_Novo.Enabled = False

                        End If

                        Me.btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Me.btn_Editar.Enabled = True

                        Else

                            Me.btn_Editar.Enabled = False

                        End If

                        ' Delete is offered only in edit or new mode, never straight after a load.
                        Me.btn_Excluir.Enabled = False

                        Me.btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' The previous snapshot is the screen as it was at the last load; the
                        ' current one is what was just loaded. Example: load code 5 (previous has
                        ' one element, so nothing is logged and previous becomes snapshot A), then
                        ' edit and save. Gravar's Localizar produces snapshot B, and A against B
                        ' is written for code 5.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then

                            Call Grava_Vetor_Dados_Tela(Me, "TBL_CUSTOS_CENTRO_CUSTOS", Me.txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        End If

                        ' Both names now refer to the same array until the next load assigns
                        ' Vetor_Dados_Atual again.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Prints the cost-centre report. A record with no numeric code is saved first. If Save is
    ''' disabled, Gravar returns at once, the code stays non-numeric, and the report is not opened.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If IsNumeric(txt_Codigo.Text) = False Then

                Call Gravar(0)

                If Not IsNumeric(txt_Codigo.Text) Then

                    Exit Sub

                End If

            Else

                ' When the user may alter and the screen is in edit or new mode (Edit disabled), a
                ' save is offered before printing; answering No prints without saving.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                            Call Gravar(0)

                        End If

                    End If

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print configuration form is shown first, then Centra_Relatorio runs with the
            ' layout file and titles.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Call Centra_Relatorio("rel_Centro_Custos.lay", "RELAÇÃO DE CENTRO DE CUSTOS CADASTRADOS.", "Relatório de Centro de Custos Cadastrados", Nothing, "", 0)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Enters edit mode only when the Edit button is enabled, which Controla_Botoes(4) allows only
    ''' with X_ALTERAR; otherwise nothing changes.
    ''' </summary>
    Private Sub Alterar()

        Try

            If btn_Editar.Enabled = True Then

                Call Controla_Botoes(3)

                If txt_Codigo.Enabled = True Then

                    Call txt_Codigo.Focus()

                End If

            Else

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Discards unsaved input. With a numeric code the row is reloaded through Localizar; if no row
    ''' has that code, Localizar finds nothing and the screen is left as it is. With no numeric code
    ''' the screen is reset for a new record.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(txt_Codigo.Text) = True Then

                ' Localizar reads the code from Codigo_Pesquisado, not from the text box.
                Codigo_Pesquisado = Me.txt_Codigo.Text
                Call Localizar()

            Else

                Call Type_Cast(Me)
                Call Controla_Botoes(1)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the loaded record or abandons a new one. The Delete button's state is the gate, so
    ''' this does nothing outside the modes where Controla_Botoes enabled it.
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(Me.txt_Codigo.Text) = True Then

                ' DefaultButton2 makes No the default answer, so pressing Enter keeps the record.
                If MsgBox("Confirma Exclusão do Centro de Custos : " & txt_Descricao.Text & "?",
                           MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then

                    Exit Sub

                End If

                Call Loading_Inicia()

                ' Deletion is refused while any cost breakdown row references this code. The text
                ' box value is converted with CSng for the comparison with CodigoCentroCusto.
                Dim custo As CustosDesdobrados = _contexto.BuscarTodosRegistros(Of CustosDesdobrados)() _
                                                          .FirstOrDefault(Function(x) x.CodigoCentroCusto = CSng(Me.txt_Codigo.Text))
                If custo IsNot Nothing Then
                    Loading_Fim()
                    MsgBox("Não foi possível realizar a exclusão! Existem lançamentos de desdobramento de custos vinculados a esse centro de custo.",
                       MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' The delete filter includes the company, so the same code under another company
                ' is untouched.
                Call Deleta_Dados("TBL_CUSTOS_CENTRO_CUSTOS", "(CD_CENTRO_CUSTO = " & Me.txt_Codigo.Text & ")" _
                                                            & " AND (CD_EMPRESA = " & Codigo_Empresa & ")")

                ' Novo(2) closes TbCentroCusto, so the next Gravar opens a fresh empty recordset;
                ' it then resets the screen and proposes a code.
                Call Novo(2)

            Else

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then

                    Exit Sub

                End If

            End If

            If txt_Codigo.Enabled Then

                Call txt_Codigo.Focus()

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Saves the screen into TbCentroCusto in this order: validate required fields, make sure a
    ''' recordset is open, choose between adding a row and updating the current one, write every
    ''' field and call Update. It then reloads through Localizar, so the screen, buttons and change
    ''' log reflect the stored row. Comando is not read here.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' Returning here when Save is disabled lets Relatorio, Novo, KeyDown and FormClosing
            ' call Gravar without checking the mode themselves.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' The TAB is queued and processed during the DoEvents below. It moves focus off the
            ' current field, so that field's Validating and LostFocus handlers run before the
            ' required-field checks.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' A new record with no code gets one from Busca_MaxItem before the existence check
            ' below.
            If IsNumeric(txt_Codigo.Text) = False Then txt_Codigo.Text = Busca_MaxItem("CD_CENTRO_CUSTO", "TBL_CUSTOS_CENTRO_CUSTOS")

            If Trim(txt_Descricao.Text) = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao, "Nome do Centro de Custo é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            If Trim(txt_Classificacao.Text) = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Classificação é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            ' Marks set here and by the fields' Validating handlers both count. Any one of them
            ' blocks the save, and Seta_Foco_Erro moves focus to a flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                        MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            End If

            Dim vgb_cmd As String

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia()

            With TbCentroCusto

                ' State 0 is adStateClosed. Querying code 0 opens an updatable recordset with no
                ' rows, used only as a target for AddNew. The arguments 2, 2 are adOpenDynamic and
                ' adLockPessimistic.
                If .State = 0 Then

                    vgb_cmd = "SELECT * " _
                            & "FROM DBO.TBL_CUSTOS_CENTRO_CUSTOS " _
                            & "WHERE (CD_CENTRO_CUSTO = 0)"

                    .Open(vgb_cmd, , 2, 2)

                    vgb_cmd = vbNullString

                End If

                ' When the code is not yet used for this company, a new row is appended and the
                ' creator is recorded. Otherwise the fields are written onto the current row of
                ' TbCentroCusto when it holds the row Localizar loaded for this same code; if it
                ' does not, the code is already taken, so a new code is generated and appended.
                If Verifica_Existe(CType(txt_Codigo.Text, Long), "TBL_CUSTOS_CENTRO_CUSTOS", "CD_CENTRO_CUSTO", Codigo_Empresa) = False Then

                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                ' Example: the screen proposed code 9, then another session saved 9 first.
                ' Verifica_Existe is true, but the recordset is empty or on another row, so the
                ' code is replaced and the row is appended under the new one. OrElse matters here:
                ' on an empty recordset, reading Fields at BOF or EOF raises an error, and the
                ' short-circuit avoids it.
                ElseIf .BOF OrElse .EOF OrElse CStr(.Fields("CD_CENTRO_CUSTO").Value) <> Me.txt_Codigo.Text Then

                    txt_Codigo.Text = Busca_MaxItem("CD_CENTRO_CUSTO", "TBL_CUSTOS_CENTRO_CUSTOS")
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                End If

                ' The updater is written on every save but the creator only after AddNew, so
                ' editing never changes who created the row.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                ' Also written on update; for an existing row it equals the loaded code, as the
                ' check above ensured.
                .Fields("CD_CENTRO_CUSTO").Value = Me.txt_Codigo.Text
                .Fields("CD_EMPRESA").Value = Codigo_Empresa

                .Fields("DS_CENTRO_CUSTO").Value = Me.txt_Descricao.Text
                .Fields("DS_CLASSIFICACAO").Value = Me.txt_Classificacao.Text

                ' Blank or whitespace-only notes are stored as NULL rather than as spaces.
                If Trim(txt_OBS.Text) <> "" Then

                    .Fields("DS_OBS").Value = Me.txt_OBS.Text

                Else

                    .Fields("DS_OBS").Value = DBNull.Value

                End If

                ' Combo indices are stored as they are, and Localizar sets SelectedIndex straight
                ' from these columns. The order of each combo's items therefore defines what the
                ' stored numbers mean.
                .Fields("X_TIPO").Value = cmb_Tipo.SelectedIndex
                .Fields("X_ATIVO").Value = cmb_Ativa.SelectedIndex

                ' The update timestamp comes from Busca_DataHora_Servidor, not from this machine's
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Fields("NR_DESPESA_DRE").Value = cmb_DespesaDRE.SelectedIndex
                .Fields("NR_CONFIG_MOVIMENTACAO").Value = cmb_ConfigMovimentacao.SelectedIndex

                ' DT_CADASTRO is not set here; Localizar shows it only when the view returns a
                ' date.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' When this form was opened from another form, the saved code is written into that
            ' form's field. A caller with no Case here gets nothing.
            If frm_Detalhamento <> "" Then

                Select Case frm_Detalhamento

                    ' Chamadas de outros Forms de Cadastros
                    Case "frm_Compras_Ordem_Compra_Itens"

                        frm_Compras_Ordem_Compra_Itens.txt_Centro_Custo.Text = Me.txt_Codigo.Text

                End Select

            End If

            ' Reloading through Localizar refreshes dates and login labels from the view. Through
            ' Controla_Botoes(4) it also locks the fields and logs differences from the previous
            ' load.
            Codigo_Pesquisado = Me.txt_Codigo.Text
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' A failed Update leaves the row with pending values, and CancelUpdate drops them so
            ' the next save does not carry them. This runs only when the recordset is open (State
            ' 1) and on a row.
            If TbCentroCusto.State = 1 AndAlso Not TbCentroCusto.BOF AndAlso Not TbCentroCusto.EOF Then TbCentroCusto.CancelUpdate()

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Loads into the screen the row whose code is in Codigo_Pesquisado, for the current company.
    ''' Callers set Codigo_Pesquisado first; 0 means there is nothing to load, and the method
    ''' returns at once.
    ''' </summary>
    Private Sub Localizar()

        Try

            If Codigo_Pesquisado = 0 Then Exit Sub

            ' Type_Cast runs before the fields are filled. Columns that are NULL below are
            ' skipped, so those controls keep whatever Type_Cast left.
            Call Type_Cast(Me)
            Dim vgb_cmd As String
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia()

            With TbCentroCusto

                ' State 1 is adStateOpen. The previous result is closed before reopening, so
                ' TbCentroCusto holds only the row just searched.
                If .State = 1 Then

                    .Close()

                End If

                vgb_cmd = "SELECT SEL_CUSTOS_CENTRO_CUSTOS.* " _
                        & "FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS " _
                        & "WHERE (CD_CENTRO_CUSTO = " & Codigo_Pesquisado & ")" _
                        & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                .Open(vgb_cmd, , 2, 2)

                ' Cleared right after use, so a later Localizar call from another path does not
                ' reload this code.
                Codigo_Pesquisado = 0
                vgb_cmd = vbNullString

                ' When no row matches, Busca_Codigo_Conta fills the code only if it is not
                ' numeric, so a typed numeric code that matches nothing stays on screen.
                If .RecordCount <= 0 Then

                    Call Busca_Codigo_Conta()
                    Call Loading_Fim()
                    Exit Sub

                End If

                If IsNumeric(.Fields("CD_CENTRO_CUSTO").Value) = True Then

                    txt_Codigo.Text = .Fields("CD_CENTRO_CUSTO").Value

                End If

                If IsNumeric(.Fields("CD_CENTRO_CUSTO").Value) = True Then

                    lbl_Cod.Text = .Fields("CD_CENTRO_CUSTO").Value

                End If

                If IsDBNull(.Fields("DS_CENTRO_CUSTO").Value) = False Then

                    txt_Descricao.Text = .Fields("DS_CENTRO_CUSTO").Value

                End If

                If IsDBNull(.Fields("DS_CLASSIFICACAO").Value) = False Then

                    txt_Classificacao.Text = .Fields("DS_CLASSIFICACAO").Value

                End If

                If IsDBNull(.Fields("DS_OBS").Value) = False Then

                    txt_OBS.Text = .Fields("DS_OBS").Value

                End If

                ' These columns must hold a valid index for each combo. A NULL or out-of-range
                ' value throws, and the rest of the load, including Controla_Botoes(4), is
                ' skipped.
                cmb_Tipo.SelectedIndex = Convert.ToInt32(.Fields("X_TIPO").Value)
                cmb_Ativa.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVO").Value)

                If IsDate(.Fields("DT_CADASTRO").Value) = True Then

                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then

                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                End If

                cmb_DespesaDRE.SelectedIndex = Convert.ToInt32(.Fields("NR_DESPESA_DRE").Value)
                cmb_ConfigMovimentacao.SelectedIndex = Convert.ToInt32(.Fields("NR_CONFIG_MOVIMENTACAO").Value)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then

                    Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value

                End If

                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then

                    Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                End If

            End With

            ' The Validating handlers skip when the text equals txt_DescCampo. Storing the focused
            ' control's loaded text here means leaving that field unchanged triggers no validation
            ' or lookup.
            If Me.ActiveControl IsNot Nothing Then

                txt_DescCampo = Me.ActiveControl.Text

            End If

            ' Mode 4 locks the fields, sets buttons from permissions, and logs changes against the
            ' previous load.
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Prepares the screen for a new record. With Comando 0 the request is refused when New is
    ''' disabled, and a save is offered when Edit is disabled. Comando 1 skips those checks, and
    ''' Comando 2 also closes TbCentroCusto. Type_Cast, Controla_Botoes(1) and Busca_Codigo_Conta
    ''' then run in that order.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)   ' 0 - Menu 1 - Botao Novo do menu 2 - Botao Cancelar

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                If btn_Novo.Enabled = False Then

                    Exit Sub

                End If

                ' Edit disabled means the screen is in edit or new mode, so there may be unsaved
                ' input.
                If btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                        Call Gravar(0)

                    End If

                End If

            End If

            If Comando = 2 Then

                ' Closing here makes Gravar's State 0 branch open a fresh empty recordset for the
                ' next save.
                If TbCentroCusto.State = 1 Then TbCentroCusto.Close()

            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            ' The proposed code is the company's highest code plus one, filled only if the code
            ' field is not numeric at this point.
            Call Busca_Codigo_Conta()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Duplicates the last loaded row under a new code within the same company, then loads the
    ''' copy. The source is identified by lbl_Cod, which only Localizar sets, so an edited but
    ''' unsaved code field does not change which row is copied. The copy is built from the stored
    ''' row, not from the screen.
    ''' </summary>
    Private Sub Copiar_Registro()

        Try
            If IsNumeric(Me.lbl_Cod.Text) = False Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Código Centro Custo."
            Application.DoEvents()

            ' The new code is taken before the INSERT, and the copy gets this code whatever the
            ' source's code was.
            Dim CodigoCentroCusto As Long = Busca_MaxItem("CD_CENTRO_CUSTO", "TBL_CUSTOS_CENTRO_CUSTOS")

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            Application.DoEvents()

            With CnBanco
                ' Only the listed columns are copied, including NR_DESPESA_DRE and
                ' NR_CONFIG_MOVIMENTACAO. Creator and updater
                ' are both the current user, and both dates come from GETDATE().
                .Execute("INSERT INTO DBO.TBL_CUSTOS_CENTRO_CUSTOS (CD_CENTRO_CUSTO, CD_EMPRESA," &
                         "           CD_USUARIO," &
                         "             CD_USUARIOAT," &
                         "       DS_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_CADASTRO, DT_ATUALIZACAO, X_TIPO, DS_OBS, X_ATIVO, NR_DESPESA_DRE, NR_CONFIG_MOVIMENTACAO)" &
                         "SELECT " &
                         "                                " & CodigoCentroCusto & ", " & Codigo_Empresa & ", " &
                         Codigo_Usuario & ", " &
                         Codigo_Usuario & ", " &
                         "DS_CENTRO_CUSTO, DS_CLASSIFICACAO, GETDATE(),   GETDATE(),      X_TIPO, DS_OBS, X_ATIVO, NR_DESPESA_DRE, NR_CONFIG_MOVIMENTACAO" &
                         " FROM DBO.TBL_CUSTOS_CENTRO_CUSTOS" &
                         " WHERE CD_CENTRO_CUSTO = " & Me.lbl_Cod.Text & " AND CD_EMPRESA = " & Codigo_Empresa)
            End With

            ' Localizar then loads the new copy into the screen.
            Codigo_Pesquisado = CodigoCentroCusto

            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Releases both recordsets when the form closes. Each is closed only when open (State 1),
    ''' since Close on a closed ADODB recordset raises an error. Libera_Form runs last.
    ''' </summary>
    Private Sub frm_Centro_Custos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbCentroCusto.State = 1 Then

                TbCentroCusto.Close()

            End If

            TbCentroCusto = Nothing

            If TbPermissoes.State = 1 Then

                TbPermissoes.Close()

            End If

            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Dispatches every action shortcut; toolbar buttons reach these same branches by sending the
    ''' key. Each branch requires Shift not held and ends with Exit Sub, so one key press runs one
    ''' action.
    ''' </summary>
    Private Sub frm_Centro_Custos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then

                e.Handled = False
                Call Novo(0)

                If txt_Codigo.Enabled Then

                    Call txt_Codigo.Focus()

                End If

                Exit Sub

            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then

                e.Handled = False
                Call Gravar(0)
                Exit Sub

            End If

            ' Before searching, a record in edit or new mode that Verifica_Localizar accepts is
            ' offered for saving, with No as the default. Answering No clears the error marks.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then

                e.Handled = False

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If Verifica_Localizar(txt_Codigo.Text, "TBL_CUSTOS_CENTRO_CUSTOS", "CD_CENTRO_CUSTO", 0) = True Then

                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then

                                Call Gravar(0)

                            Else

                                frm_Principal.ErrorProvider.Clear()

                            End If

                        End If

                    End If

                End If

                ' Any remaining error mark, for example after a failed save, stops the search so
                ' the invalid input stays on screen.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                    Exit Sub

                End If

                ' frm_Nome tells the search form which form called it. The Localizar call
                ' afterwards loads whatever Codigo_Pesquisado holds once Centra_Pesquisa returns,
                ' and does nothing if it is 0.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqCentro_Custos, Me.Name)
                Call Localizar()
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
                ' Focus moves to the code field before Cancelar reloads or resets the screen.
                If txt_Codigo.Enabled Then

                    Call txt_Codigo.Focus()

                End If

                Call Cancelar()
                Exit Sub

            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then

                e.Handled = False
                ' Passes both the table this form writes to and the view it reads from.
                Call Informacao_Tabelas(Me, "TBL_CUSTOS_CENTRO_CUSTOS", "SEL_CUSTOS_CENTRO_CUSTOS")
                Exit Sub

            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then

                e.Handled = False
                Me.Close()
                Exit Sub

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub frm_Centro_Custos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Enter_Tab receives every key press that reaches the form.
            Call Enter_Tab(Me, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub txt_Descricao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Descricao.GotFocus

        Try

            ' Paired with SemFocus in the LostFocus handler; each text field here follows the same
            ' pattern.
            Call ComFocus(Me, txt_Descricao, "Nome do Centro de Custo.", 0)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub txt_Descricao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Descricao.KeyPress

        ' Every typed character passes through Letras, and its return value replaces the typed
        ' character before it reaches the text box.
        e.KeyChar = Letras(e.KeyChar)

    End Sub

    Private Sub txt_Descricao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Descricao.LostFocus

        Try

            Call SemFocus(Me, txt_Descricao, 1)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub txt_Descricao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Descricao.Validating

        Try

            ' Unchanged text, equal to txt_DescCampo, is not validated again. A blank value sets
            ' the mark that blocks Gravar; any other value passes an empty message for this
            ' control.
            If txt_Descricao.Text = txt_DescCampo Then

                Exit Sub

            End If

            If Trim(txt_Descricao.Text) = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao, "Nome do Centro de Custo é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            Else

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

        Try

            ' The click sends the shortcut key instead of calling Novo, so a click and the key run
            ' the same KeyDown branch, including its focus handling.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click

        Try

            ' frm_Chamou is set before the key is sent, so it already names this form when the
            ' search branch runs.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub txt_Abreviacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Classificacao.GotFocus

        Try

            Call ComFocus(Me, txt_Classificacao, "Classificação.", 0)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub txt_Abreviacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Classificacao.KeyPress

        ' Same Letras filter as the description field.
        e.KeyChar = Letras(e.KeyChar)

    End Sub

    Private Sub frm_Centro_Custos_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            ' When frm_Nome says this form was opened from another cadastro form, the caller's
            ' name is kept in frm_Detalhamento for Gravar, and a preselected code above 0 is
            ' loaded. Any other frm_Nome leaves the new record that Load prepared.
            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"

                    frm_Detalhamento = frm_Chamou

                    If Codigo_Pesquisado > 0 Then

                        Call Localizar()

                    End If

            End Select


        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub txt_Abreviacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Classificacao.LostFocus

        Try

            Call SemFocus(Me, txt_Classificacao, 1)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub frm_Centro_Custos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            ' Startup order matters. Permissions come first, since Novo and Controla_Botoes read
            ' TbPermissoes, and the recordset's connection and client cursor are set before
            ' anything opens it. The data context is resolved before Excluir can run, and Novo(0)
            ' comes last to show a new record with a proposed code.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbCentroCusto
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            _contexto = IoC.Kernel.Get(Of BancoContexto)()

            Call Novo(0)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub frm_Centro_Custos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' Only users with X_Alterar who are in edit or new mode get the save prompt. OkCancel
            ' (1) plus AbortRetryIgnore (2) is 3, the Yes/No/Cancel style, and DefaultButton3
            ' makes Cancel the default.
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then

                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                        Case MsgBoxResult.Cancel

                            ' Cancel keeps the form open with its input.
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes

                            Call Gravar(0)

                        Case MsgBoxResult.No

                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the form is disposed directly after
                            ' No.
                            If e.CloseReason = CloseReason.MdiFormClosing Then

                                Me.Dispose()

                            End If

                    End Select

                End If

                ' After the prompt, any error mark still present keeps the form open, for example
                ' after a Yes whose save failed validation. Users without X_Alterar skip this
                ' check entirely.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub txt_Abreviacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Classificacao.Validating

        Try

            ' Same unchanged-text skip and blank check as the description field, applied to the
            ' classification field.
            If txt_Classificacao.Text = txt_DescCampo Then

                Exit Sub

            End If

            If Trim(txt_Classificacao.Text) = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Descrição da Abreviação é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            Else

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Proposes the next code when the code field is not numeric: the company's highest
    ''' CD_CENTRO_CUSTO plus one, with ISNULL turning no rows into 0. Example: codes 1, 2 and 7 give
    ''' 8, and no rows give 1. A numeric code already on screen is left alone.
    ''' </summary>
    Private Sub Busca_Codigo_Conta()

        Try
            Dim vgb_Cmd As String
            If IsNumeric(txt_Codigo.Text) = False Then
                Dim TbMaxi As ADODB.Recordset = New ADODB.Recordset

                With TbMaxi

                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código da Conta"
                    Application.DoEvents()

                    vgb_Cmd = "SELECT ISNULL(MAX(CD_CENTRO_CUSTO), 0) AS CD_CENTRO_CUSTO" _
                            & " FROM DBO.TBL_CUSTOS_CENTRO_CUSTOS" _
                            & " WHERE (CD_EMPRESA  = " & Codigo_Empresa & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbMaxi, vgb_Cmd)

                    vgb_Cmd = vbNullString

                    ' The code is only proposed here; Gravar checks it again with Verifica_Existe
                    ' before saving.
                    Me.txt_Codigo.Text = .Fields("CD_CENTRO_CUSTO").Value + 1
                    .Close()

                End With

                TbMaxi = Nothing

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Try

            Call ComFocus(Me, txt_Codigo, "Código da Conta.", 0)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The key is converted to its character code, filtered by Numeros and converted back, so
        ' the field receives only what Numeros returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus

        Try

            Call SemFocus(Me, txt_Codigo, 1)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Typing the code of an existing row loads that row: the lookup is limited to the current
    ''' company and calls Localizar on a match. Non-numeric text, an unchanged value, or a code with
    ''' no row leaves the screen as it is.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating

        Try

            If txt_Codigo.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Codigo.Text) = True Then

                Dim TbPesquisa As ADODB.Recordset = New ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With TbPesquisa

                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    Dim vgb_cmd As String = "SELECT CD_CENTRO_CUSTO" _
                                          & " FROM DBO.TBL_CUSTOS_CENTRO_CUSTOS" _
                                          & " WHERE (CD_CENTRO_CUSTO = " & txt_Codigo.Text & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPesquisa, vgb_cmd)
                    vgb_cmd = vbNullString

                    ' RecordCount is accurate here because the client cursor fetches the whole
                    ' result.
                    If .RecordCount > 0 Then

                        Codigo_Pesquisado = .Fields("CD_CENTRO_CUSTO").Value
                        Call Localizar()

                    End If

                    ' Closed and released after the lookup; only TbCentroCusto and TbPermissoes
                    ' stay open across actions.
                    .Close()

                End With

                TbPesquisa = Nothing

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus

        Call ComFocus(Me, txt_OBS, "Observações.", 0)

    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        ' History opens only for a record with a numeric code, and frm_Nome tells the log form
        ' which form asked.
        If IsNumeric(Me.txt_Codigo.Text) Then
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "")
        End If

    End Sub

    Private Sub btn_Copiar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Copiar.Click

        ' Copy does not go through the key dispatch; it calls Copiar_Registro directly.
        Call Copiar_Registro()

    End Sub

End Class
