' Maintains the TBL_ENTIDADES_RECEITA_OTICA records that belong to one entity code. The grid lists
' the entity's existing records, a double-click loads one into the text boxes, and saving writes
' the boxes back through an ADO recordset. Control runs through shared button states:
' Controla_Botoes switches between new (1), edit (3) and browse (4) modes, and other methods read
' those Enabled flags to decide whether they may act or must first offer to save. Most toolbar
' buttons only send their configured shortcut key, so the form's KeyDown handler dispatches those
' actions. A save ends by reloading the row through Localizar and refreshing the grid, and that
' reload also snapshots the screen for the change log.
Imports Mivorio.Empresarial.Utilitarios
Imports System.ComponentModel


''' <summary>
''' State below is per form instance; both recordsets are closed and released in FormClosed.
''' </summary>
Public Class frm_Entidades_Receita_Otica
    ''' <summary>
    ''' Working recordset for one row. Localizar opens it on the SEL_ENTIDADES_RECEITA_OTICA view,
    ''' Gravar either edits that open row or reopens it on the table to add one, and Novo(2) closes
    ''' it so the next save starts over. Load sets its connection and client-side cursor before any
    ''' of these run.
    ''' </summary>
    Private TbReceitas As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled at Load. Its X_INCLUIR, X_EXCLUIR and
    ''' X_ALTERAR flags decide which buttons Controla_Botoes enables. X_ALTERAR also decides whether
    ''' Relatorio and FormClosing offer to save.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid data: Carrega_Grid clears this DataSet and refills its SEL_ENTIDADES_RECEITA_OTICA
    ''' table with the entity's records on each search.
    ''' </summary>
    Private Ds_Pesquisa As New DataSet
    Private Bs_Pesquisa As New BindingSource
    ''' <summary>
    ''' Replaced by a new adapter on every Carrega_Grid call, built from the shared connection's
    ''' connection string rather than the open ADO connection object.
    ''' </summary>
    Private Dt_Adapter As OleDb.OleDbDataAdapter
    Private myDA As System.Data.SqlClient.SqlDataAdapter
    Private myDataSet As DataSet
    Private Nr_Umidade As String
    ''' <summary>
    ''' Last entity code and name accepted by txt_Entidade_Validating, or set at Load.
    ''' Controla_Botoes(1) writes them back into a blank form, so a new record keeps the same
    ''' entity. A code of 0 leaves the entity boxes as they are.
    ''' </summary>
    Private Cod_Entidade As Long
    Private Desc_Entidade As String
    ''' <summary>
    ''' Name of the calling form, copied from Variaveis.frm_Nome once at Load. When it is
    ''' "frm_Clientes", the entity box and its search button stay disabled in new and edit modes.
    ''' </summary>
    Private frm_Chamou_Local As String
    ''' <summary>
    ''' Screen snapshots for the change log. Controla_Botoes(4) fills Atual after each load, logs it
    ''' against Anterior, then keeps Atual as the next Anterior. A one-element array, as declared
    ''' here and as Controla_Botoes(1) resets it, counts as no earlier snapshot, so nothing is
    ''' logged.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String


    ''' <summary>
    ''' Opens the permission view row for this form's name and the current user into TbPermissoes.
    ''' When all three rights are False, it appends " - SOMENTE LEITURA" to the caption.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query holds the UI thread; the same
            ' pattern precedes each slow step in this form.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim sql As String
                sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, sql)

                sql = String.Empty
                ' All three rights must be False for the read-only caption; any single True keeps
                ' the normal title.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And
                   TbPermissoes.Fields("X_EXCLUIR").Value = False And
                   TbPermissoes.Fields("X_ALTERAR").Value = False Then

                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Takes the toolbar icons from the main form's shared image list by position, so each index
    ''' must match the order of img_Menus. An index past the end raises, and the Catch then leaves
    ''' the remaining buttons without icons.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Central mode switch: Comando 1 prepares a blank record, 3 opens the loaded record for
    ''' editing, and 4 returns to browse mode after a load or save. Any other value changes only the
    ''' status text. Habilita_Campo gets 1 wherever saving becomes possible and 2 wherever it does
    ''' not. Novo, Alterar, Excluir, Gravar, Relatorio and FormClosing later test the Enabled flags
    ''' set here.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            ' A user with none of the three rights gets the mode-2 field state and every editing
            ' button off, whatever Comando is. The Select below is then skipped, so no snapshot is
            ' taken.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Novo
                        ' Without the include right a new record cannot be saved, so the fields
                        ' stay in mode 2 and Salvar and Excluir stay off even though the form is
                        ' blank.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            ' Excluir is on for a new record so the entry can be abandoned. With a
                            ' non-numeric lbl_Cod, Excluir only asks whether to cancel the entry.
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Dropping both snapshots means the first Controla_Botoes(4) after this
                        ' record is saved has nothing to compare, so the insert itself is not
                        ' logged as a change.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Example: after txt_Entidade_Validating accepted code 15, Cod_Entidade is
                        ' 15, and the blank form shows 15 and its name again.
                        If Cod_Entidade > 0 Then
                            txt_Entidade.Text = Cod_Entidade
                            lbl_Entidade.Text = Desc_Entidade
                        End If

                        Select Case frm_Chamou_Local
                            Case "frm_Clientes"
                                txt_Entidade.Enabled = False
                                btn_Entidade.Enabled = False
                            Case Else
                                txt_Entidade.Enabled = True
                                btn_Entidade.Enabled = True
                        End Select


                        txt_Esferico_OD_Longe.Focus()

                        frm_Principal.ErrorProvider.Clear()
                    ' Edit mode needs X_ALTERAR; without it nothing here changes and the form
                    ' stays in browse mode.
                    Case 3 'Alterar
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            ' The delete right is checked separately, so a user allowed to alter
                            ' but not to delete can edit the record yet not remove it.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                            Select Case frm_Chamou_Local
                                Case "frm_Clientes"
                                    txt_Entidade.Enabled = False
                                    btn_Entidade.Enabled = False
                                Case Else
                                    txt_Entidade.Enabled = True
                                    btn_Entidade.Enabled = True
                            End Select
                        End If
                    ' Browse mode, reached from Localizar after each load or save. Fields go to
                    ' mode 2, Novo and Editar follow the user's rights, and Salvar, Excluir and
                    ' Cancelar stay off until Novo or Alterar is used.
                    Case 4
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

                        ' Localizar calls this as its last step, so the snapshot holds the values
                        ' just read from the database.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Example: load record 7, then edit and save it. The reload after the save
                        ' finds the Anterior taken at the first load and passes both arrays, with
                        ' the code in lbl_Cod, to Grava_Vetor_Dados_Tela. The first load after
                        ' opening the form or after Novo has only the one-element Anterior, so
                        ' logging is skipped.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_RECEITA_OTICA", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If


                        ' The current snapshot becomes the baseline for the next save of the same
                        ' record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Offers to save first when the user can alter and the form is in new or edit mode, since
    ''' Editar is disabled in both. It then opens the print settings and the report layout.
    ''' Ds_Formula_Relatorio is reset to an empty string before the report call, so a value set
    ''' earlier elsewhere is not carried into it.
    ''' </summary>
    Private Sub Relatorio()
        Try

            If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        ' The report steps below run whether or not this save succeeds.
                        Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            Ds_Formula_Relatorio = ""

            Centra_Relatorio("rel_Cliente_Receita_Otica.lay", "RELATÓRIO RECEITA ÓTICA CLIENTE.", "Relatório de Receita Ótica", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is the user path (shortcut key, Enter in OBS, Load): it checks the buttons and
    ''' offers to save. Comando 2 comes from Excluir and closes TbReceitas, so the next Gravar
    ''' reopens it. Both paths then reset the fields with Type_Cast and switch to mode 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then
                ' Mode 1 disables Novo, so pressing the key again during an entry does nothing.
                If btn_Novo.Enabled = False Then Exit Sub

                ' Editar disabled means new or edit mode, so unsaved input may be on screen.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                        ' Gravar leaves Salvar enabled when validation or the write fails.
                        ' Stopping here keeps the user's input instead of clearing it.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                ' State 1 is ADO's adStateOpen. Closing here makes the next Gravar take its State
                ' = 0 path and open a fresh query.
                If TbReceitas.State = 1 Then
                    TbReceitas.Close()
                End If
            End If

            Type_Cast(Me)
            Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' In this form's code Editar is enabled only by Controla_Botoes(4) with X_ALTERAR, so editing
    ''' starts only from a loaded record.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            If txt_Entidade.Enabled = True Then
                txt_Entidade.Focus()
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' With a numeric entity code, only the grid is reloaded from the database. Otherwise the form
    ''' is reset to a blank new record as Novo does, but without the save prompt.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(txt_Entidade.Text) Then
                Carrega_Grid()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Browse mode disables Excluir, so deletion works only after Alterar (with X_EXCLUIR) or on a
    ''' new record.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            ' A numeric lbl_Cod means the row exists, so it is deleted by CD_RECEITA; otherwise
            ' nothing is stored and the user is only asked to drop the entry. Both prompts default
            ' to No.
            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão da Tabela : " & txt_Entidade.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
                Loading_Inicia(False)
                Deleta_Dados("TBL_ENTIDADES_RECEITA_OTICA", "(CD_RECEITA = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            ' Novo(2) closes TbReceitas and resets to a blank new record, so the deleted row is
            ' not left as the target of the next save.
            Novo(2)

            If txt_Esferico_OD_Longe.Enabled = True Then
                txt_Esferico_OD_Longe.Focus()
            End If

            ' Reloading drops the deleted row from the grid. The entity code is still present
            ' because Controla_Botoes(1) refilled it from Cod_Entidade.
            Carrega_Grid()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Saves the form into TbReceitas. It validates, chooses insert or update from lbl_Cod, copies
    ''' every box, and writes the row. It then reloads the saved row through Localizar, which
    ''' returns to browse mode and logs changes, and refreshes the grid.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' This check also guards callers such as Novo, Relatorio and FormClosing: outside new
            ' or edit mode Salvar is off and nothing is saved.
            If btn_Salvar.Enabled = False Then Exit Sub


            Dim Sql As String = Nothing

            ' The TAB keystroke is processed during the DoEvents below. It moves focus off the
            ' current box so that box's LostFocus and Validating handlers update the ErrorProvider
            ' before it is checked.
            System.Windows.Forms.SendKeys.Send("{TAB}")

            st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            ' The entity code is the one field this save requires; the prescription boxes may be
            ' empty.
            If Not IsNumeric(txt_Entidade.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código do Produto é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Any error icon on the form blocks the save and moves focus to a flagged control,
            ' whether it came from this check or from a box's Validating.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia(False)

            With TbReceitas
                ' A closed recordset (first save, or after Novo(2)) is opened on a CD_RECEITA = 0
                ' query of the table, which is used only to get the table's columns for AddNew. In
                ' ADO's enums, the 2, 2 arguments are a dynamic cursor and pessimistic locking.
                If .State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_ENTIDADES_RECEITA_OTICA WHERE (CD_RECEITA = 0)"
                    .Open(Sql, , 2, 2)
                    Sql = String.Empty
                ElseIf IsNumeric(lbl_Cod.Text) = False Then
                    .Close()

                    Sql = "SELECT * FROM DBO.TBL_ENTIDADES_RECEITA_OTICA WHERE (CD_RECEITA = 0)"
                    .Open(Sql, , 2, 2)
                    Sql = String.Empty
                End If

                ' CD_USUARIO is written only on insert, while CD_USUARIOAT is written on every
                ' save; both get Codigo_Usuario.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario


                .Fields("CD_ENTIDADE").Value = txt_Entidade.Text

                ' Every box follows the same rule: blank or whitespace-only text becomes NULL, and
                ' anything else is stored untrimmed. Example: "  " stores NULL, while " -1,25" is
                ' stored with its leading space. Localizar mirrors this by leaving a box untouched
                ' when its column is NULL.
                If Trim(txt_Esferico_OD_Longe.Text) <> "" Then
                    .Fields("DS_LONGE_OD_ESF").Value = txt_Esferico_OD_Longe.Text
                Else
                    .Fields("DS_LONGE_OD_ESF").Value = DBNull.Value
                End If

                If Trim(txt_Cilindro_OD_Longe.Text) <> "" Then
                    .Fields("DS_LONGE_OD_CIL").Value = txt_Cilindro_OD_Longe.Text
                Else
                    .Fields("DS_LONGE_OD_CIL").Value = DBNull.Value
                End If

                If Trim(txt_Eixo_OD_Longe.Text) <> "" Then
                    .Fields("DS_LONGE_OD_EIXO").Value = txt_Eixo_OD_Longe.Text
                Else
                    .Fields("DS_LONGE_OD_EIXO").Value = DBNull.Value
                End If

                If Trim(txt_Adicao_OD_Longe.Text) <> "" Then
                    .Fields("DS_LONGE_OD_ADICAO").Value = txt_Adicao_OD_Longe.Text
                Else
                    .Fields("DS_LONGE_OD_ADICAO").Value = DBNull.Value
                End If


                If Trim(txt_Esferico_OE_Longe.Text) <> "" Then
                    .Fields("DS_LONGE_OE_ESF").Value = txt_Esferico_OE_Longe.Text
                Else
                    .Fields("DS_LONGE_OE_ESF").Value = DBNull.Value
                End If

                If Trim(txt_Cilindro_OE_Longe.Text) <> "" Then
                    .Fields("DS_LONGE_OE_CIL").Value = txt_Cilindro_OE_Longe.Text
                Else
                    .Fields("DS_LONGE_OE_CIL").Value = DBNull.Value
                End If

                If Trim(txt_Eixo_OE_Longe.Text) <> "" Then
                    .Fields("DS_LONGE_OE_EIXO").Value = txt_Eixo_OE_Longe.Text
                Else
                    .Fields("DS_LONGE_OE_EIXO").Value = DBNull.Value
                End If

                If Trim(txt_Adicao_OE_Longe.Text) <> "" Then
                    .Fields("DS_LONGE_OE_ADICAO").Value = txt_Adicao_OE_Longe.Text
                Else
                    .Fields("DS_LONGE_OE_ADICAO").Value = DBNull.Value
                End If


                If Trim(txt_Esferico_OD_Perto.Text) <> "" Then
                    .Fields("DS_PERTO_OD_ESF").Value = txt_Esferico_OD_Perto.Text
                Else
                    .Fields("DS_PERTO_OD_ESF").Value = DBNull.Value
                End If

                If Trim(txt_Cilindro_OD_Perto.Text) <> "" Then
                    .Fields("DS_PERTO_OD_CIL").Value = txt_Cilindro_OD_Perto.Text
                Else
                    .Fields("DS_PERTO_OD_CIL").Value = DBNull.Value
                End If

                If Trim(txt_Eixo_OD_Perto.Text) <> "" Then
                    .Fields("DS_PERTO_OD_EIXO").Value = txt_Eixo_OD_Perto.Text
                Else
                    .Fields("DS_PERTO_OD_EIXO").Value = DBNull.Value
                End If

                If Trim(txt_Adicao_OD_Perto.Text) <> "" Then
                    .Fields("DS_PERTO_OD_ADICAO").Value = txt_Adicao_OD_Perto.Text
                Else
                    .Fields("DS_PERTO_OD_ADICAO").Value = DBNull.Value
                End If


                If Trim(txt_Esferico_OE_Perto.Text) <> "" Then
                    .Fields("DS_PERTO_OE_ESF").Value = txt_Esferico_OE_Perto.Text
                Else
                    .Fields("DS_PERTO_OE_ESF").Value = DBNull.Value
                End If

                If Trim(txt_Cilindro_OE_Perto.Text) <> "" Then
                    .Fields("DS_PERTO_OE_CIL").Value = txt_Cilindro_OE_Perto.Text
                Else
                    .Fields("DS_PERTO_OE_CIL").Value = DBNull.Value
                End If

                If Trim(txt_Eixo_OE_Perto.Text) <> "" Then
                    .Fields("DS_PERTO_OE_EIXO").Value = txt_Eixo_OE_Perto.Text
                Else
                    .Fields("DS_PERTO_OE_EIXO").Value = DBNull.Value
                End If

                If Trim(txt_Adicao_OE_Perto.Text) <> "" Then
                    .Fields("DS_PERTO_OE_ADICAO").Value = txt_Adicao_OE_Perto.Text
                Else
                    .Fields("DS_PERTO_OE_ADICAO").Value = DBNull.Value
                End If

                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                ' The update time comes from Busca_DataHora_Servidor rather than from the local
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' Update sends the new or changed row. A failure raises into the Catch, which
                ' cancels the pending edit.
                .Update()
            End With

            st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row's code exists only after the insert, so it is read back with
            ' Busca_Identity into lbl_Cod. That turns later saves of this record into updates.
            If IsNumeric(lbl_Cod.Text) = False Then
                lbl_Cod.Text = Busca_Identity("TBL_ENTIDADES_RECEITA_OTICA")
            End If

            ' Localizar reads its target from the global Codigo_Pesquisado, so it is set just
            ' before the call. The reload from the view fills the user and date labels.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
            Carrega_Grid()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' CancelUpdate runs only on an open recordset positioned on a row. An AddNew or field
            ' edit left pending by the failure is discarded, so the next save starts clean.
            If TbReceitas.State = 1 AndAlso Not TbReceitas.BOF AndAlso Not TbReceitas.EOF Then TbReceitas.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record whose code is in Codigo_Pesquisado into the form and ends in browse mode.
    ''' The global is reset to 0 right after opening, so each search value is used once. A matching
    ''' row is expected: with none, reading Fields raises and the Catch reports it, leaving the form
    ''' as Type_Cast left it.
    ''' </summary>
    Private Sub Localizar()
        Try
            Type_Cast(Me)

            st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia(False)

            With TbReceitas
                Dim Sql As String = Nothing
                ' The recordset may still be open from an earlier load or save, and ADO raises on
                ' Open of an open recordset.
                If .State = 1 Then
                    .Close()
                End If

                ' The view supplies the login and entity name columns read below, and Gravar later
                ' edits this same open row.
                Sql = "SELECT * FROM DBO.SEL_ENTIDADES_RECEITA_OTICA WHERE (CD_RECEITA = " & Codigo_Pesquisado & ")"
                .Open(Sql, , 2, 2)
                Codigo_Pesquisado = 0
                Sql = String.Empty

                If IsNumeric(TbReceitas.Fields("CD_RECEITA").Value) = True Then
                    lbl_Cod.Text = TbReceitas.Fields("CD_RECEITA").Value
                End If

                If IsNumeric(TbReceitas.Fields("CD_ENTIDADE").Value) = True Then
                    txt_Entidade.Text = TbReceitas.Fields("CD_ENTIDADE").Value
                End If

                ' A NULL column skips its assignment, leaving the box as Type_Cast set it at the
                ' start.
                If Not IsDBNull(.Fields("DS_LONGE_OD_ESF").Value) Then
                    txt_Esferico_OD_Longe.Text = .Fields("DS_LONGE_OD_ESF").Value
                End If

                If Not IsDBNull(.Fields("DS_LONGE_OD_CIL").Value) Then
                    txt_Cilindro_OD_Longe.Text = .Fields("DS_LONGE_OD_CIL").Value
                End If

                If Not IsDBNull(.Fields("DS_LONGE_OD_EIXO").Value) Then
                    txt_Eixo_OD_Longe.Text = .Fields("DS_LONGE_OD_EIXO").Value
                End If

                If Not IsDBNull(.Fields("DS_LONGE_OD_ADICAO").Value) Then
                    txt_Adicao_OD_Longe.Text = .Fields("DS_LONGE_OD_ADICAO").Value
                End If


                If Not IsDBNull(.Fields("DS_LONGE_OE_ESF").Value) Then
                    txt_Esferico_OE_Longe.Text = .Fields("DS_LONGE_OE_ESF").Value
                End If

                If Not IsDBNull(.Fields("DS_LONGE_OE_CIL").Value) Then
                    txt_Cilindro_OE_Longe.Text = .Fields("DS_LONGE_OE_CIL").Value
                End If

                If Not IsDBNull(.Fields("DS_LONGE_OE_EIXO").Value) Then
                    txt_Eixo_OE_Longe.Text = .Fields("DS_LONGE_OE_EIXO").Value
                End If

                If Not IsDBNull(.Fields("DS_LONGE_OE_ADICAO").Value) Then
                    txt_Adicao_OE_Longe.Text = .Fields("DS_LONGE_OE_ADICAO").Value
                End If


                If Not IsDBNull(.Fields("DS_PERTO_OD_ESF").Value) Then
                    txt_Esferico_OD_Perto.Text = .Fields("DS_PERTO_OD_ESF").Value
                End If

                If Not IsDBNull(.Fields("DS_PERTO_OD_CIL").Value) Then
                    txt_Cilindro_OD_Perto.Text = .Fields("DS_PERTO_OD_CIL").Value
                End If

                If Not IsDBNull(.Fields("DS_PERTO_OD_EIXO").Value) Then
                    txt_Eixo_OD_Perto.Text = .Fields("DS_PERTO_OD_EIXO").Value
                End If

                If Not IsDBNull(.Fields("DS_PERTO_OD_ADICAO").Value) Then
                    txt_Adicao_OD_Perto.Text = .Fields("DS_PERTO_OD_ADICAO").Value
                End If


                If Not IsDBNull(.Fields("DS_PERTO_OE_ESF").Value) Then
                    txt_Esferico_OE_Perto.Text = .Fields("DS_PERTO_OE_ESF").Value
                End If

                If Not IsDBNull(.Fields("DS_PERTO_OE_CIL").Value) Then
                    txt_Cilindro_OE_Perto.Text = .Fields("DS_PERTO_OE_CIL").Value
                End If

                If Not IsDBNull(.Fields("DS_PERTO_OE_EIXO").Value) Then
                    txt_Eixo_OE_Perto.Text = .Fields("DS_PERTO_OE_EIXO").Value
                End If

                If Not IsDBNull(.Fields("DS_PERTO_OE_ADICAO").Value) Then
                    txt_Adicao_OE_Perto.Text = .Fields("DS_PERTO_OE_ADICAO").Value
                End If


                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                    txt_OBS.Text = .Fields("DS_OBS").Value
                End If


                ' Dates appear as the text the field value converts to under the current culture.
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If


                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If


                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then
                    lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                End If


            End With

            Loading_Fim(False)

            ' txt_DescCampo takes the focused control's text. If that control is txt_Entidade, its
            ' Validating then sees an unchanged code and skips the lookup and grid reload.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Must run after every box is filled, because mode 4 snapshots the screen for the
            ' change log.
            Controla_Botoes(4)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Centres the DT_CADASTRO header and turns off column generation. Load calls this before the
    ''' first Carrega_Grid, so the grid binds only to its designed columns. The named column must
    ''' exist in the designer, or the lookup raises into the Catch.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("DT_CADASTRO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Fills the grid with every record of the entity in txt_Entidade, ordered by CD_RECEITA. A
    ''' non-numeric code flags the box and returns without touching the grid, so the previous rows
    ''' stay visible.
    ''' </summary>
    Private Sub Carrega_Grid()
        Try
            If Not IsNumeric(txt_Entidade.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                txt_Entidade.Focus()
                Exit Sub
            End If

            ' CLng limits the code to a Long. For example, "12" gives (CD_ENTIDADE = 12), while
            ' numeric text too large for a Long raises OverflowException into the Catch.
            Dim Sql_Filtro As String = "(CD_ENTIDADE = " & CLng(txt_Entidade.Text) & ")"
            Dim Sql As String = "SELECT * FROM DBO.SEL_ENTIDADES_RECEITA_OTICA WHERE (" & Sql_Filtro & ") ORDER BY CD_RECEITA"

            st_Status.Text = "Aguarde... Pesquisando Dados."
            Loading_Inicia(False)

            ' Clearing first keeps rows of an earlier entity out of the table that Fill adds to.
            Ds_Pesquisa.Clear()
            Dt_Adapter = New OleDb.OleDbDataAdapter(Sql, ConexaoBd.CnBanco.ConnectionString)
            Dt_Adapter.Fill(Ds_Pesquisa, "SEL_ENTIDADES_RECEITA_OTICA")

            ' The BindingSource points at the same table, although the grid itself is bound
            ' straight to the table's DefaultView.
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("SEL_ENTIDADES_RECEITA_OTICA").TableName

            dgv_Detalhamento.DataSource = Ds_Pesquisa.Tables("SEL_ENTIDADES_RECEITA_OTICA").DefaultView

            Loading_Fim(False)

            Sql_Filtro = String.Empty
            Sql = String.Empty

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Both recordsets are closed only when open (State 1), since ADO raises on closing a closed
    ''' recordset.
    ''' </summary>
    Private Sub frm_Entidades_Receita_Otica_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbReceitas.State = 1 Then
                TbReceitas.Close()
            End If
            TbReceitas = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Receives the shortcut keys, whether typed or sent by the toolbar buttons, and runs the
    ''' matching action. Each branch requires Shift to be up, so Shift plus a shortcut key does
    ''' nothing here.
    ''' </summary>
    Private Sub frm_Entidades_Receita_Otica_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode() = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                txt_Esferico_OD_Longe.Focus()

            ElseIf e.KeyCode() = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)

            ElseIf e.KeyCode() = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()

            ElseIf e.KeyCode() = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()

            ElseIf e.KeyCode() = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves before Cancelar runs, so leaving the current box fires its focus and
                ' validation events first.
                txt_Esferico_OD_Longe.Focus()
                Call Cancelar()

            ElseIf e.KeyCode() = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' The search key reloads the grid for the current entity code.
                Call Carrega_Grid()

            ElseIf e.KeyCode() = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()

            ElseIf e.KeyCode() = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()

            ElseIf e.KeyCode() = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_ENTIDADES_RECEITA_OTICA", "SEL_ENTIDADES_RECEITA_OTICA")

            ElseIf e.KeyCode() = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Closing raises FormClosing, which may offer to save or keep the form open.
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub frm_Entidades_Receita_Otica_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Each toolbar button sends its configured key as a SendKeys name in braces. The click
    ''' therefore takes the same path through KeyDown, with the same checks, as the keyboard
    ''' shortcut.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Order matters here. Permissions must be loaded before Novo(0) reaches Controla_Botoes, and
    ''' TbReceitas needs its connection and client cursor before any Open. Novo(0) runs before the
    ''' entity code is known, so the caller's code is filled in afterwards.
    ''' </summary>
    Private Sub frm_Entidades_Receita_Otica_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            With TbReceitas
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' The caller's name is copied now because frm_Nome is a shared variable that this form
            ' itself overwrites when it opens a search window.
            frm_Chamou_Local = Variaveis.frm_Nome
            Novo(0)
            Alinha_Header()

            Select Case frm_Chamou_Local
                Case "frm_Clientes"
                    ' When opened from frm_Clientes, the entity code is read from that form's
                    ' lbl_Cod.
                    txt_Entidade.Text = frm_Clientes.lbl_Cod.Text
            End Select

            st_Status.Text = "Buscando Dados da Entidade."
            System.Windows.Forms.Application.DoEvents()

            ' Validating is called directly with a fresh CancelEventArgs. It looks up the entity
            ' name and fills Cod_Entidade, Desc_Entidade and the grid; its Cancel result is not
            ' read here.
            Dim p As New CancelEventArgs()
            txt_Entidade_Validating(Me, p)

            ' Runs whenever the text is numeric, whatever Validating decided. Cod_Entidade is set
            ' here so later new records reuse the code.
            If IsNumeric(txt_Entidade.Text) = True Then
                Cod_Entidade = txt_Entidade.Text
                Carrega_Grid()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Offers to save only for users with X_ALTERAR and only in new or edit mode. Cancel keeps the
    ''' form open. After Yes, the close is still blocked while any error icon remains, for example
    ''' when Gravar's validation failed; No clears the icons first, so the close proceeds.
    ''' </summary>
    Private Sub frm_Entidades_Receita_Otica_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                frm_Principal.ErrorProvider.Clear()
                If btn_Editar.Enabled = False Then
                    ' DefaultButton3 makes Cancel the default answer, so pressing Enter keeps the
                    ' form open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If

                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        ComFocus(Me, txt_Entidade, "Código da Entidade.", 0)
    End Sub
    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        SemFocus(Me, txt_Entidade, 1)
    End Sub
    Private Sub txt_Entidade_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If e.KeyCode() = Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub txt_Entidade_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Each typed character passes through Numeros as a character code, and the key is replaced
        ' by the code it returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Looks up the typed entity in TBL_ENTIDADES and, when found, stores it as the form's current
    ''' entity and reloads the grid. Empty and non-numeric input only flag the box and let focus
    ''' leave. An unknown numeric code flags the box and sets Cancel, which keeps focus in it; when
    ''' Load makes this call, Cancel has no effect.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If txt_Entidade.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Unchanged text skips the query; Localizar sets txt_DescCampo after each load.
            If txt_Entidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Entidade.Text) Then
                st_Status.Text = "Aguarde... Pesquisando Entidade."
                System.Windows.Forms.Application.DoEvents()

                Dim TbEntidades As New ADODB.Recordset
                With TbEntidades
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' CLng caps the code at Long range, and larger numeric text raises into the
                    ' Catch.
                    Dim Sql As String = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(txt_Entidade.Text)

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbEntidades, Sql)

                    Sql = String.Empty

                    ' RecordCount is reliable here because the client-side cursor holds the full
                    ' result after opening.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else

                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Cod_Entidade = txt_Entidade.Text
                        Desc_Entidade = lbl_Entidade.Text
                        ' An empty message clears this box's error icon, so Gravar's ErrorProvider
                        ' check passes for it.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        Carrega_Grid()
                    End If

                    .Close()
                End With
                TbEntidades = Nothing
            Else
                lbl_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' frm_Nome is set to this form's name before the entity search opens with "frm_Clientes" as
    ''' its argument. Whatever numeric code txt_Entidade holds afterwards is loaded into the grid.
    ''' </summary>
    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try

            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

            If IsNumeric(txt_Entidade.Text) Then
                Carrega_Grid()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' An empty grid, or a row without a numeric CD_RECEITA, leaves the form as it is. The code
    ''' travels through the global Codigo_Pesquisado, which Localizar resets to 0.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        If dgv_Detalhamento.RowCount > 0 AndAlso IsNumeric(dgv_Detalhamento.CurrentRow.Cells("CD_RECEITA").Value) Then
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_RECEITA").Value
            Localizar()
        End If
    End Sub
    ''' <summary>
    ''' Focus is set here rather than at Load because WinForms controls cannot take focus before the
    ''' form is visible.
    ''' </summary>
    Private Sub frm_Entidades_Receita_Otica_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.WindowState = FormWindowState.Maximized
        txt_Esferico_OD_Longe.Focus()
    End Sub
    ''' <summary>
    ''' The change history opens only for a saved record, that is, with a numeric lbl_Cod; frm_Nome
    ''' is set before that window opens.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub
    ''' <summary>
    ''' Enter in the observations box acts as a save shortcut. After confirmation (default No), it
    ''' saves, starts a new record and reloads the grid. If the save fails, Novo is still disabled
    ''' from mode 1, so Novo(0) returns at once and the input is kept. After a successful save, Novo
    ''' is enabled only with X_INCLUIR; without it, the saved record stays shown.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar a Receita?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            Call Gravar(0)
            Call Novo(0)

            txt_Esferico_OD_Longe.Focus()

            Carrega_Grid()
        End If
    End Sub


#Region " ONLY NUMBERS "
    ''' <summary>
    ''' Each prescription box in this region gets the same three handlers: ComFocus with its hint
    ''' text, the Letras(…, False) filter on every key press, and SemFocus on leaving. A new box
    ''' needs all three wired to behave like the rest, and its column must be added to both Gravar
    ''' and Localizar.
    ''' </summary>
    Private Sub txt_Esferico_OD_Longe_GotFocus(sender As Object, e As EventArgs) Handles txt_Esferico_OD_Longe.GotFocus
        ComFocus(Me, txt_Esferico_OD_Longe, "Número do Grau do Esférico OD Longe.", 0)
    End Sub
    Private Sub txt_Esferico_OD_Longe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Esferico_OD_Longe.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Esferico_OD_Longe_LostFocus(sender As Object, e As EventArgs) Handles txt_Esferico_OD_Longe.LostFocus
        SemFocus(Me, txt_Esferico_OD_Longe, 1)
    End Sub


    Private Sub txt_Cilindro_OD_Longe_GotFocus(sender As Object, e As EventArgs) Handles txt_Cilindro_OD_Longe.GotFocus
        ComFocus(Me, txt_Cilindro_OD_Longe, "Número do Grau do Cilindro OD Longe.", 0)
    End Sub
    Private Sub txt_Cilindro_OD_Longe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cilindro_OD_Longe.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Cilindro_OD_Longe_LostFocus(sender As Object, e As EventArgs) Handles txt_Cilindro_OD_Longe.LostFocus
        SemFocus(Me, txt_Cilindro_OD_Longe, 1)
    End Sub

    Private Sub txt_Eixo_OD_Longe_GotFocus(sender As Object, e As EventArgs) Handles txt_Eixo_OD_Longe.GotFocus
        ComFocus(Me, txt_Eixo_OD_Longe, "Número do Grau do Eixo OD Longe.", 0)
    End Sub
    Private Sub txt_Eixo_OD_Longe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Eixo_OD_Longe.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Eixo_OD_Longe_LostFocus(sender As Object, e As EventArgs) Handles txt_Eixo_OD_Longe.LostFocus
        SemFocus(Me, txt_Eixo_OD_Longe, 1)
    End Sub

    Private Sub txt_Adicao_OD_Longe_GotFocus(sender As Object, e As EventArgs) Handles txt_Adicao_OD_Longe.GotFocus
        ComFocus(Me, txt_Adicao_OD_Longe, "Número do Grau de Adição OD Longe.", 0)
    End Sub
    Private Sub txt_Adicao_OD_Longe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Adicao_OD_Longe.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Adicao_OD_Longe_LostFocus(sender As Object, e As EventArgs) Handles txt_Adicao_OD_Longe.LostFocus
        SemFocus(Me, txt_Adicao_OD_Longe, 1)
    End Sub

    Private Sub txt_Esferico_OE_Longe_GotFocus(sender As Object, e As EventArgs) Handles txt_Esferico_OE_Longe.GotFocus
        ComFocus(Me, txt_Esferico_OE_Longe, "Número do Grau do Esférico OE Longe.", 0)
    End Sub
    Private Sub txt_Esferico_OE_Longe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Esferico_OE_Longe.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Esferico_OE_Longe_LostFocus(sender As Object, e As EventArgs) Handles txt_Esferico_OE_Longe.LostFocus
        SemFocus(Me, txt_Esferico_OE_Longe, 1)
    End Sub


    Private Sub txt_Cilindro_OE_Longe_GotFocus(sender As Object, e As EventArgs) Handles txt_Cilindro_OE_Longe.GotFocus
        ComFocus(Me, txt_Cilindro_OE_Longe, "Número do Grau do Cilindro OE Longe.", 0)
    End Sub
    Private Sub txt_Cilindro_OE_Longe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cilindro_OE_Longe.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Cilindro_OE_Longe_LostFocus(sender As Object, e As EventArgs) Handles txt_Cilindro_OE_Longe.LostFocus
        SemFocus(Me, txt_Cilindro_OE_Longe, 1)
    End Sub

    Private Sub txt_Eixo_OE_Longe_GotFocus(sender As Object, e As EventArgs) Handles txt_Eixo_OE_Longe.GotFocus
        ComFocus(Me, txt_Eixo_OE_Longe, "Número do Grau do Eixo OE Longe.", 0)
    End Sub
    Private Sub txt_Eixo_OE_Longe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Eixo_OE_Longe.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Eixo_OE_Longe_LostFocus(sender As Object, e As EventArgs) Handles txt_Eixo_OE_Longe.LostFocus
        SemFocus(Me, txt_Eixo_OE_Longe, 1)
    End Sub

    Private Sub txt_Adicao_OE_Longe_GotFocus(sender As Object, e As EventArgs) Handles txt_Adicao_OE_Longe.GotFocus
        ComFocus(Me, txt_Adicao_OE_Longe, "Número do Grau de Adição OE Longe.", 0)
    End Sub
    Private Sub txt_Adicao_OE_Longe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Adicao_OE_Longe.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Adicao_OE_Longe_LostFocus(sender As Object, e As EventArgs) Handles txt_Adicao_OE_Longe.LostFocus
        SemFocus(Me, txt_Adicao_OE_Longe, 1)
    End Sub

    Private Sub txt_Esferico_OE_Perto_GotFocus(sender As Object, e As EventArgs) Handles txt_Esferico_OE_Perto.GotFocus
        ComFocus(Me, txt_Esferico_OE_Perto, "Número do Grau do Esférico OE Perto.", 0)
    End Sub
    Private Sub txt_Esferico_OE_Perto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Esferico_OE_Perto.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Esferico_OE_Perto_LostFocus(sender As Object, e As EventArgs) Handles txt_Esferico_OE_Perto.LostFocus
        SemFocus(Me, txt_Esferico_OE_Perto, 1)
    End Sub


    Private Sub txt_Cilindro_OE_Perto_GotFocus(sender As Object, e As EventArgs) Handles txt_Cilindro_OE_Perto.GotFocus
        ComFocus(Me, txt_Cilindro_OE_Perto, "Número do Grau do Cilindro OE Perto.", 0)
    End Sub
    Private Sub txt_Cilindro_OE_Perto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cilindro_OE_Perto.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Cilindro_OE_Perto_LostFocus(sender As Object, e As EventArgs) Handles txt_Cilindro_OE_Perto.LostFocus
        SemFocus(Me, txt_Cilindro_OE_Perto, 1)
    End Sub

    Private Sub txt_Eixo_OE_Perto_GotFocus(sender As Object, e As EventArgs) Handles txt_Eixo_OE_Perto.GotFocus
        ComFocus(Me, txt_Eixo_OE_Perto, "Número do Grau do Eixo OE Perto.", 0)
    End Sub
    Private Sub txt_Eixo_OE_Perto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Eixo_OE_Perto.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Eixo_OE_Perto_LostFocus(sender As Object, e As EventArgs) Handles txt_Eixo_OE_Perto.LostFocus
        SemFocus(Me, txt_Eixo_OE_Perto, 1)
    End Sub

    Private Sub txt_Adicao_OE_Perto_GotFocus(sender As Object, e As EventArgs) Handles txt_Adicao_OE_Perto.GotFocus
        ComFocus(Me, txt_Adicao_OE_Perto, "Número do Grau de Adição OE Perto.", 0)
    End Sub
    Private Sub txt_Adicao_OE_Perto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Adicao_OE_Perto.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Adicao_OE_Perto_LostFocus(sender As Object, e As EventArgs) Handles txt_Adicao_OE_Perto.LostFocus
        SemFocus(Me, txt_Adicao_OE_Perto, 1)
    End Sub


    Private Sub txt_Esferico_OD_Perto_GotFocus(sender As Object, e As EventArgs) Handles txt_Esferico_OD_Perto.GotFocus
        ComFocus(Me, txt_Esferico_OD_Perto, "Número do Grau do Esférico OD Perto.", 0)
    End Sub
    Private Sub txt_Esferico_OD_Perto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Esferico_OD_Perto.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Esferico_OD_Perto_LostFocus(sender As Object, e As EventArgs) Handles txt_Esferico_OD_Perto.LostFocus
        SemFocus(Me, txt_Esferico_OD_Perto, 1)
    End Sub


    Private Sub txt_Cilindro_OD_Perto_GotFocus(sender As Object, e As EventArgs) Handles txt_Cilindro_OD_Perto.GotFocus
        ComFocus(Me, txt_Cilindro_OD_Perto, "Número do Grau do Cilindro OD Perto.", 0)
    End Sub
    Private Sub txt_Cilindro_OD_Perto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cilindro_OD_Perto.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Cilindro_OD_Perto_LostFocus(sender As Object, e As EventArgs) Handles txt_Cilindro_OD_Perto.LostFocus
        SemFocus(Me, txt_Cilindro_OD_Perto, 1)
    End Sub

    Private Sub txt_Eixo_OD_Perto_GotFocus(sender As Object, e As EventArgs) Handles txt_Eixo_OD_Perto.GotFocus
        ComFocus(Me, txt_Eixo_OD_Perto, "Número do Grau do Eixo OD Perto.", 0)
    End Sub
    Private Sub txt_Eixo_OD_Perto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Eixo_OD_Perto.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Eixo_OD_Perto_LostFocus(sender As Object, e As EventArgs) Handles txt_Eixo_OD_Perto.LostFocus
        SemFocus(Me, txt_Eixo_OD_Perto, 1)
    End Sub

    Private Sub txt_Adicao_OD_Perto_GotFocus(sender As Object, e As EventArgs) Handles txt_Adicao_OD_Perto.GotFocus
        ComFocus(Me, txt_Adicao_OD_Perto, "Número do Grau de Adição OD Perto.", 0)
    End Sub
    Private Sub txt_Adicao_OD_Perto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Adicao_OD_Perto.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Adicao_OD_Perto_LostFocus(sender As Object, e As EventArgs) Handles txt_Adicao_OD_Perto.LostFocus
        SemFocus(Me, txt_Adicao_OD_Perto, 1)
    End Sub
#End Region
End Class
