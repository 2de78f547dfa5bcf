' Maintains the list of equipment rows attached to one entity, each row in
' TBL_ENTIDADES_EQUIPAMENTOS carrying its own CD_ID plus a per-entity sequence CD_ITEM. Load reads
' the user's permissions, copies the entity header from the calling form, fills the grid and
' enters insert mode. Toolbar buttons send the matching shortcut key, and the form's KeyDown
' dispatches it to Novo, Gravar, Alterar, Excluir, Cancelar or Relatorio. Controla_Botoes switches
' the screen between insert (1), edit (3) and loaded (4). A disabled btn_Editar is read by Novo,
' Relatorio and FormClosing as "changes not saved". Localizar and Gravar share one recordset, and
' Localizar consumes the global Codigo_Pesquisado as the id to load.
Imports System.ComponentModel
Public Class frm_Entidades_Equipamentos

    ''' <summary>
    ''' Recordset for the record on screen. Localizar opens it on the view
    ''' SEL_ENTIDADES_EQUIPAMENTOS, Gravar reopens it empty on the table for inserts, and Novo(2)
    ''' and FormClosed close it.
    ''' </summary>
    Dim TbEntidades_Equipamentos As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled at Load by Get_Permissao_Usuario. Its
    ''' X_INCLUIR, X_ALTERAR and X_EXCLUIR flags are read throughout the form, so it must be loaded
    ''' before any other method runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Grid row index of the last double-clicked record, decremented when that record is deleted.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Decimal places for unit values taken from the branch configuration, defaulting to 2 when the
    ''' stored value is not numeric.
    ''' </summary>
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    Dim Numero_Casas_Decimais_DT_NASCIMENTO As Integer
    ''' <summary>
    ''' Copy of frm_Nome taken at Load, before other forms overwrite that global. It selects which
    ''' calling form the header fields are copied from.
    ''' </summary>
    Dim frm_Detalhamento As String = ""
    ''' <summary>
    ''' Snapshot of the screen values taken in mode 4; an array sized by ReDim(0) has length 1 and
    ''' counts as empty.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Baseline snapshot from the previous mode 4 pass. A change log is written only when it holds
    ''' more than one element.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens the permission row for this form name and user and appends a read-only suffix to the
    ''' caption when none of the three flags is set.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Pumps pending messages so the status text repaints before the query blocks the UI.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim SqlConsulta As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SqlConsulta)
            SqlConsulta = String.Empty

            ' Uses And, not AndAlso, so all three fields are read even when the first is already
            ' True.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Function

    ''' <summary>
    ''' Reuses the main form's image list; each button takes a fixed position in that list, so
    ''' reordering its images changes these icons.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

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
            btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images.Item(135)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 prepares insert, 3 unlocks the loaded record for editing and 4 locks the screen
    ''' after a load or save. Any other value only updates the status text. When the user has none
    ''' of the three permissions, the read-only branch applies whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then ' SOMENTE LEITURA
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando
                    Case 1 ' Inclusão

                        ' Without insert permission, insert mode still runs but keeps fields and
                        ' Save disabled, so nothing can be typed or stored.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        ' Clears both snapshots so a brand-new record writes no change log. The
                        ' first mode 4 after its save only stores a baseline.
                        ReDim Vetor_Dados_Atual(0) : ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Equipamento.Enabled Then txt_Equipamento.Focus()

                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()

                    ' Without alter permission, nothing changes here and the buttons keep their
                    ' previous state.
                    Case 3 ' Alteração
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
                    ' Reached from Localizar after every load and save, so the snapshot always
                    ' reflects the freshly reloaded database values.
                    Case 4 ' Grava por alguma ação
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

                        'Carrega os dados para a Variável Vetor_Dados_Atual
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        'Grava Log de Alterações quando o Vetor_Dados_Anterior está Preenchido
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_EQUIPAMENTOS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the record is stored before printing. A new record (lbl_ID not numeric) is saved
    ''' unconditionally, and the report is skipped when validation left it without an id. An
    ''' existing record with pending edits asks first. The filter is handed to Centra_Relatorio
    ''' through the global Ds_Formula_Relatorio.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(Nothing)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(Nothing)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Restricts the report to the current entity; Codigo_Numerico raises on a non-integer
            ' entity code and Trata_Erros reports it.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_EQUIPAMENTOS.CD_ENTIDADE} = " & Codigo_Numerico(ed_Entidade.Text)

            Call Centra_Relatorio("rel_Dependentes.lay", "DADOS DOS DEPENDENTES.", "Relatório de Dependentes", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The shortcut reaches this method even when the button is disabled, so the button state is
    ''' checked here.
    ''' </summary>
    Private Sub Alterar()

        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_Equipamento.Enabled Then txt_Equipamento.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' An existing record is reloaded from the database, discarding unsaved edits. A record that
    ''' was never saved is cleared and insert mode restarts.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by entity plus CD_ITEM rather than by CD_ID, then renumbers the remaining items so
    ''' the sequence has no gaps. An unsaved record is only confirmed and discarded. Both paths
    ''' reload the grid and call Novo(2), which closes the recordset so the next save inserts.
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                'Exclusão de Registro na Base de Dados
                If MsgBox("Confirma Exclusão do Equipamento : " & txt_Equipamento.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_ENTIDADES_EQUIPAMENTOS", "(CD_ENTIDADE = " & Codigo_Numerico(ed_Entidade.Text) & ") AND (CD_ITEM = " & Codigo_Numerico(ed_Item.Text) & ")")
                Linha_Atual -= 1
                ' Must run after the delete; for example, items 1,2,3 with 2 deleted become 1,3,
                ' which are then renumbered 1,2.
                Call Atualiza_Item()
            Else

                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            Call Carrega_Totais_Itens()
            Call Novo(2)

            If txt_Equipamento.Enabled Then txt_Equipamento.Focus()
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sends Tab first so the focused field loses focus. The queued key is processed at the
    ''' DoEvents below, which runs that field's Validating before the checks. A failed validation
    ''' leaves btn_Salvar enabled, and callers test that to see whether the save happened.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Dim SqlConsulta As String

        Try

            If btn_Salvar.Enabled = False Then Exit Sub
            System.Windows.Forms.SendKeys.Send("{TAB}")

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            'Verifica Campos Obrigatórios
            If Not IsNumeric(txt_Equipamento.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "Código do Equipamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Any error still set on the provider, from this check or from a field's Validating,
            ' aborts the save and moves focus to the first marked control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbEntidades_Equipamentos

                ' A closed recordset or a new record opens a query on CD_ID = 0, giving an
                ' updatable shape with no rows. An already loaded record keeps the row Localizar
                ' opened and is updated in place.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then

                    SqlConsulta = "SELECT * FROM DBO.TBL_ENTIDADES_EQUIPAMENTOS WHERE (CD_ID = 0)"
                    .Open(SqlConsulta, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    SqlConsulta = String.Empty

                ElseIf Not IsNumeric(lbl_ID.Text) Then

                    .Close() : SqlConsulta = "SELECT * FROM DBO.TBL_ENTIDADES_EQUIPAMENTOS WHERE (CD_ID = 0)"
                    .Open(SqlConsulta, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic) : SqlConsulta = String.Empty

                End If

                If Not IsNumeric(lbl_ID.Text) Then

                    ' The creator and CD_ITEM are set only on insert; the item number comes from
                    ' Busca_MaxItem over CD_ITEM for this entity.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ENTIDADES_EQUIPAMENTOS", "CD_ENTIDADE = " & Codigo_Numerico(ed_Entidade.Text))

                End If

                ' These fields are written on every save, inserts and updates alike.
                .Fields("CD_USUARIOAT").Value =
                Codigo_Usuario
                .Fields("CD_ENTIDADE").Value =
                ed_Entidade.Text
                .Fields("CD_ITEM").Value =
                ed_Item.Text
                .Fields("CD_EQUIPAMENTO").Value =
                txt_Equipamento.Text
                ' The timestamp comes from Busca_DataHora_Servidor instead of the local clock.
                .Fields("DT_ATUALIZACAO").Value =
                Busca_DataHora_Servidor(4)
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert, the new CD_ID is read from the recordset after Update. Both paths
            ' reload through Localizar so the view's extra columns show and mode 4 takes the log
            ' snapshot.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = TbEntidades_Equipamentos.Fields("CD_ID").Value
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            End If

            Call Carrega_Totais_Itens()

            ' When the global X_Novo_Registro_Item flag is set, the New shortcut is queued so the
            ' user moves straight to the next entry.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 is adStateOpen; a pending AddNew or edit is cancelled only when the
            ' recordset is open and positioned on a row.
            If TbEntidades_Equipamentos.State = 1 AndAlso Not TbEntidades_Equipamentos.BOF AndAlso Not TbEntidades_Equipamentos.EOF Then TbEntidades_Equipamentos.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the record whose CD_ID is in Codigo_Pesquisado and exits when it is Nothing, which is
    ''' 0 for a numeric value. The global is reset right after the query, so every call needs a new
    ''' id. Each control is filled only when its value is numeric, a date or not null. With no
    ''' matching row, reading Fields raises and Trata_Erros reports it.
    ''' </summary>
    Private Sub Localizar()

        Dim SqlConsulta As String

        Try

            If Codigo_Pesquisado = Nothing Then Exit Sub
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbEntidades_Equipamentos
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                SqlConsulta = "SELECT * FROM DBO.SEL_ENTIDADES_EQUIPAMENTOS WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(SqlConsulta, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Codigo_Pesquisado = Nothing
                SqlConsulta = String.Empty
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_EQUIPAMENTO").Value) Then txt_Equipamento.Text = .Fields("CD_EQUIPAMENTO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If IsDBNull(.Fields("DS_EQUIPAMENTO").Value) = False Then lbl_Equipamento.Text = .Fields("DS_EQUIPAMENTO").Value
            End With

            'Pega label Ativado para gravação no LOG de Alterações
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Order matters: the grid selection uses the ed_Item just loaded, and mode 4 must
            ' snapshot the screen only after every field is filled.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 (passed as Nothing from Load and the shortcut) respects the button and offers to
    ''' save pending edits. If that save fails, btn_Salvar stays enabled and the screen is kept.
    ''' Comando 2 comes from the delete paths: it skips the prompt and closes the recordset so
    ''' Gravar opens it empty and inserts.
    ''' </summary>
    Private Sub Novo(Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(Nothing)
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbEntidades_Equipamentos.State = ADODB.ObjectStateEnum.adStateOpen Then TbEntidades_Equipamentos.Close()
            End If

            Call Type_Cast(Me)
            Call Formata_Campos()

            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Only a caller named frm_Clientes is handled; it copies code, name and CNPJ from that open
    ''' form. Other callers leave the header fields unchanged.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            Select Case frm_Detalhamento
                Case "frm_Clientes"
                    ed_Entidade.Text =
                    frm_Clientes.lbl_Cod.Text
                    lbl_Entidade.Text =
                    frm_Clientes.txt_Entidade.Text
                    ed_NrCNPJ.Text =
                    frm_Clientes.txt_NrCNPJ.Text
            End Select

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid, then runs the field formatting.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try

            Call Carrega_Grid_Itens()
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Only cycles the status text.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Parses with the invariant culture and the Integer style, which allows surrounding whitespace
    ''' and a leading sign but no separators or decimals. For example, " 42" gives 42, while "4.2"
    ''' or an empty string raises FormatException. Because the result is a Long, only digits reach
    ''' the SQL strings built from it.
    ''' </summary>
    Private Function Codigo_Numerico(Valor As String) As Long
        Return Long.Parse(Valor, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture)
    End Function


    ''' <summary>
    ''' Builds a new DataSet on each call and binds it through a BindingSource, then highlights the
    ''' grid row for the current item. Items are numbered from 1 without gaps, which Atualiza_Item
    ''' keeps true.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            Dim TbItens As New DataSet
            Dim bd As New BindingSource
            Dim Sql As String

            Sql = "SELECT * FROM DBO.SEL_ENTIDADES_EQUIPAMENTOS WHERE (CD_ENTIDADE = " & Codigo_Numerico(ed_Entidade.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(Sql, TbItens, "SEL_ENTIDADES_EQUIPAMENTOS", Nothing)

            bd.DataSource = TbItens
            bd.DataMember = TbItens.Tables("SEL_ENTIDADES_EQUIPAMENTOS").TableName
            dgv_Detalhamento.DataSource = bd

            If dgv_Detalhamento.RowCount > 0 Then

                dgv_Detalhamento.ClearSelection()

                If IsNumeric(ed_Item.Text) Then
                    ' For example, ed_Item "3" with 5 rows selects row index 2, and "7" with 5
                    ' rows falls back to the last row, index 4.
                    If ed_Item.Text > dgv_Detalhamento.RowCount Then
                        dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                    Else
                        dgv_Detalhamento.Rows(ed_Item.Text - 1).Selected = True
                    End If
                End If

            End If

            Call Loading_Fim(False)

            Sql = String.Empty
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Renumbers the entity's items to 1..n in their current CD_ITEM order. Each row is updated by
    ''' its old number from a client-side snapshot. For example, 1,3,4 become 1,2,3 through the
    ''' updates 1 to 1, 3 to 2 and 4 to 3. Each new number is below or equal to the old one, and
    ''' lower slots were already compacted, so no two rows share a number midway.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try

            Dim RegAux As New ADODB.Recordset
            Dim Sql As String

            With RegAux

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim WX_Entidade As Long = Codigo_Numerico(ed_Entidade.Text)
                Sql = "SELECT * FROM DBO.TBL_ENTIDADES_EQUIPAMENTOS WHERE (CD_ENTIDADE = " & WX_Entidade & ") ORDER BY CD_ITEM"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RegAux, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then

                    Dim WX_Item As Integer = 1

                    .MoveFirst()

                    Do While Not .EOF

                        ' Runs the UPDATE directly on the connection, one statement per row,
                        ' outside the recordset being iterated.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES_EQUIPAMENTOS SET CD_ITEM = " & WX_Item & " WHERE (CD_ENTIDADE = " & WX_Entidade & ") AND (CD_ITEM = " & RegAux.Fields("CD_ITEM").Value & ")")
                        WX_Item += 1
                        .MoveNext()

                    Loop

                End If

                .Close()

            End With

            RegAux = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Setting AutoGenerateColumns to False before the first binding in Load makes the grid use its
    ''' designer columns instead of one per query column. The cell lookups by "CD_ID" need a column
    ''' with that name.
    ''' </summary>
    Private Sub Alinha_Header()

        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the branch setting for the current company and branch. When no row matches, the field
    ''' keeps its Integer default of 0.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Try

            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim RegAux As New ADODB.Recordset
            Dim Sql As String

            With RegAux
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RegAux, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    Else
                        Numero_Casas_Decimais_Vl_Unitario = 2
                    End If
                End If

                .Close()
            End With

            RegAux = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Closes both recordsets before releasing the form through Libera_Form.
    ''' </summary>
    Private Sub frm_Entidades_Equipamentos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            'Destruindo o Recordset e Setando para Nothing
            If TbEntidades_Equipamentos.State = ADODB.ObjectStateEnum.adStateOpen Then TbEntidades_Equipamentos.Close()
            TbEntidades_Equipamentos = Nothing

            'Destruindo o Recordset e Setando para Nothing
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Single dispatcher for every shortcut, used both by the keyboard and by the toolbar buttons
    ''' through SendKeys. Each shortcut acts only without Shift. Handled stays False so the key
    ''' still reaches the controls.
    ''' </summary>
    Private Sub frm_Entidades_Equipamentos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(Nothing)
                If txt_Equipamento.Enabled Then txt_Equipamento.Focus()
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(Nothing)
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If txt_Equipamento.Enabled Then txt_Equipamento.Focus()
                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_ENTIDADES_EQUIPAMENTOS", "SEL_ENTIDADES_EQUIPAMENTOS")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Entidades_Equipamentos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' When opened by a caller setting "CHAMOU_CADASTRO" with a positive Codigo_Pesquisado, that
    ''' record is loaded and the window keeps its size; every other case maximizes.
    ''' </summary>
    Private Sub frm_Entidades_Equipamentos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    Else
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case Else
                    Me.WindowState = FormWindowState.Maximized
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. Permissions come first because Novo and Controla_Botoes read
    ''' TbPermissoes. The header must precede the grid, whose query filters on ed_Entidade.
    ''' Alinha_Header must run before the first binding.
    ''' </summary>
    Private Sub frm_Entidades_Equipamentos_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            frm_Detalhamento = frm_Nome

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Call Carrega_Configuracoes_Filial()
            Call Cria_TxtFoco(Me)

            'Cria conexão com a tabela
            With TbEntidades_Equipamentos
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()

            Call Carrega_Totais_Itens()
            Call Novo(Nothing)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Prompts only for users with alter permission who have pending edits (Editar disabled).
    ''' Cancel aborts the close, Yes saves, and No clears the error marks and disposes the form when
    ''' the MDI parent is closing. Afterwards any error still marked, such as from a failed save,
    ''' cancels the close.
    ''' </summary>
    Private Sub frm_Entidades_Equipamentos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)

                        Case vbCancel ' Sai sem Gravar
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Call Gravar(Nothing)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Like every toolbar button below, it only queues its shortcut key, so all actions go through
    ''' the checks in KeyDown.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the double-clicked row by its CD_ID and remembers its index.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Only a saved record has history. frm_Nome tells the log search which form called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

    ''' <summary>
    ''' Shows the field hint while the field has focus; SemFocus below undoes it.
    ''' </summary>
    Private Sub txt_Equipamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Equipamento.GotFocus
        Call ComFocus(Me, txt_Equipamento, "Código do Equipamento.", 1)
    End Sub

    Private Sub txt_Equipamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Equipamento.LostFocus
        Call SemFocus(Me, txt_Equipamento, 1)
    End Sub

    ''' <summary>
    ''' The search key opens the same lookup as the button beside the field.
    ''' </summary>
    Private Sub txt_Equipamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Equipamento.KeyDown
        Try

            Select Case e.KeyCode
                Case Cd_Campo_Pesq
                    Call btn_Equipamento_Click(sender, e)
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Equipamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Equipamento.KeyPress
        ' Replaces each typed character with the one returned by Numeros for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty code marks the field required. An unchanged code (equal to txt_DescCampo) skips the
    ''' lookup. A numeric code is looked up in TBL_MATERIAIS: no row marks an error and cancels,
    ''' keeping focus in the field, and a hit shows the description and clears the mark by passing
    ''' an empty message. Non-numeric text is marked but not cancelled.
    ''' </summary>
    Private Sub txt_Equipamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_Equipamento.Validating
        Try

            If txt_Equipamento.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "Código do Equipamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Equipamento.Text = ""
                Exit Sub
            ElseIf txt_Equipamento.Text = txt_DescCampo Then
                Exit Sub ' IMPEDE LOOPING NO CAMPO SE CONTEÚDO NÃO FOI ALTERADO
            End If

            If IsNumeric(txt_Equipamento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Equipamento."
                Application.DoEvents()

                Dim WRegistro As New ADODB.Recordset
                Dim SqlConsulta As String = ""

                With WRegistro
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    SqlConsulta = "SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & Codigo_Numerico(txt_Equipamento.Text)
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, WRegistro, SqlConsulta)
                    SqlConsulta = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Equipamento.Text = .Fields("DS_MATERIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                WRegistro = Nothing
            Else
                lbl_Equipamento.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "Código do Equipamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets frm_Nome so the material search knows which form to return its result to.
    ''' </summary>
    Private Sub btn_Equipamento_Click(sender As Object, e As EventArgs) Handles btn_Equipamento.Click
        Try

            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row in the grid, which holds all items of the entity, by CD_ID. The permission
    ''' is checked here because the button state is not. No renumbering follows because no items
    ''' remain, and Novo(2) then restarts insert mode.
    ''' </summary>
    Private Sub btn_Excluir_Multiplo_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplo.Click

        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            If TbPermissoes.Fields("X_EXCLUIR").Value = False Then Exit Sub
            If MsgBox("Confirma Exclusão de Todos os Equipamentos?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            For I As Integer = 0 To dgv_Detalhamento.RowCount - 1
                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                Call Deleta_Dados("TBL_ENTIDADES_EQUIPAMENTOS", "(CD_ID = " & dgv_Detalhamento.Rows(I).Cells("CD_ID").Value & ")")
            Next

            MsgBox("EXCLUSÃO DOS DADOS EFETUADA COM SUCESSO!", vbInformation, My.Application.Info.Title)

            Call Carrega_Totais_Itens()
            Call Novo(2)

            If txt_Equipamento.Enabled Then txt_Equipamento.Focus()
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
