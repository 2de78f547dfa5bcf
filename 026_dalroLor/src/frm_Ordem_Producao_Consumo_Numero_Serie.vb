' Keeps the serial numbers recorded against one item of a production-order consumption entry,
' taking the order, item and quantity from the open frm_Ordem_Producao and
' frm_Ordem_Producao_Consumo forms. Every command runs through the keyboard: each toolbar button
' replays its shortcut key with SendKeys, and KeyDown sends it on to Novo, Gravar, Alterar,
' Excluir, Cancelar or Relatorio. Two form-level ADO recordsets hold shared state. The permission
' row loaded at Load decides every button state, and the serial recordset is opened by Localizar
' or Gravar and stays open between calls. A save writes one row and then reloads it through
' Localizar, which refreshes the header, the grid and the buttons. A delete renumbers the
' remaining items into an unbroken sequence.
Imports System.ComponentModel
Imports ADODB
Imports Ninject

Public Class frm_Ordem_Producao_Consumo_Numero_Serie

    ''' <summary>
    ''' Holds the serial row being viewed or edited. Localizar reopens it on the SEL_ view for one
    ''' item. Gravar opens it on an empty query only when it is closed, so a save after Localizar
    ''' writes to the row already loaded. Novo(2) closes it so the next save starts a fresh insert.
    ''' </summary>
    Dim TbSerie As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled in Load by Get_Permissao_Usuario. Its
    ''' X_INCLUIR, X_EXCLUIR and X_ALTERAR flags are read by Controla_Botoes, Relatorio and
    ''' FormClosing, so Load must fill it before any of those run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Grid row index to reselect after a reload. A double-click sets it and a deletion lowers it
    ''' by one. Carrega_Grid_Itens acts on it only when it is above zero.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Sum of NR_QUANTIDADE_APONTADA for this entry and item, computed once in Load.
    ''' </summary>
    Dim Nr_Total_Itens_NF As Integer

    ''' <summary>
    ''' Snapshots of the screen values taken by Carrega_Vetor_Dados_Tela. Controla_Botoes(4)
    ''' compares the current snapshot with the previous one to write the change log. A length of one
    ''' (the ReDim in Controla_Botoes(1)) marks that no earlier snapshot exists.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Queries the permission view for this form name and the current user. If all three flags are
    ''' false it adds " - SOMENTE LEITURA" to the title and leaves. The returned Byte is never
    ''' assigned, so callers get 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim Ds_Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Ds_Sql)

                Ds_Sql = String.Empty

                ' All three flags false is the read-only case; Controla_Botoes tests the same
                ' condition to lock every field.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                    Exit Function
                End If

            End With

        Catch Ex As Exception
            Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Function

    ''' <summary>
    ''' Takes the toolbar icons by fixed index from the main form's shared image list. An index past
    ''' the end of that list raises and is reported by Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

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
            btnImportarArquivo.Image = frm_Principal.img_Menus.Images(78)
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets field and button states for a mode: 1 is a blank new record, 3 is editing a loaded
    ''' record and 4 is viewing a record just loaded. A user without any of the three permissions is
    ''' always locked out, whatever Comando is. Habilita_Campo gets 1 in the editable branches and 2
    ''' in the locked ones.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                ' Comando values other than 1, 3 and 4 change nothing, apart from the status text.
                Select Case Comando
                    Case 1 ' Ativo para Novo
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Excluir stays enabled on a new record because, while lbl_ID is not
                            ' numeric, Excluir asks "Cancelar Cadastro?" and resets the form
                            ' instead of deleting.
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resets both snapshots to one element, so the first view after this one
                        ' stores a baseline without writing a log entry.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' A new record gets the order and product header copied in right away, so
                        ' the fields that Gravar and the grid read are filled.
                        Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()

                    Case 3

                        ' Without X_ALTERAR this branch does nothing, and the form stays in its
                        ' read-only view state.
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

                        ' Change log: the first view after Novo only records Atual, because
                        ' Anterior still has length 1. Every later view passes both snapshots to
                        ' Grava_Vetor_Dados_Tela under the item code, and then Atual becomes the
                        ' baseline for the next comparison.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE", lbl_Item.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the serial-number report for the whole entry. ed_Lancamento must hold a saved entry
    ''' number, which becomes CD_ENTRADA in the report formula.
    ''' </summary>
    Private Sub Relatorio()

        Try

            ' When there is no numeric entry number yet, it tries a save first and gives up if the
            ' number is still not numeric.
            If Not IsNumeric(ed_Lancamento.Text) Then
                Gravar(0)
                If Not IsNumeric(ed_Lancamento.Text) Then Exit Sub
            Else

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A disabled Editar button with edit rights means a record is open for editing
                    ' or creation, so the user is offered a save before printing.
                    If btn_Editar.Enabled = False Then
                        Select Case MsgBox("Salvar Registro?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), My.Application.Info.Title)
                            Case MsgBoxResult.Yes
                                Gravar(0)
                        End Select
                    End If
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            '' Monta a Formula
            Ds_Formula_Relatorio = ("{SEL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE.CD_ENTRADA} = " & CLng(ed_Lancamento.Text))
            Centra_Relatorio("rel_NotaFiscal_Entrada_Series.lay", "RELAÇÃO DE SÉRIES CADASTRADAS.", "Relatório de Séries Cadastradas", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The button-state guard makes the shortcut key obey the same rules as the Editar button.
    ''' </summary>
    Private Sub Alterar()

        Try

            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)
            If txt_Serie.Enabled = True Then
                txt_Serie.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' A saved item (numeric lbl_Item) is reloaded from the database, which drops unsaved edits. An
    ''' unsaved one is reset to a blank new record.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_Item.Text) = True Then
                Codigo_Pesquisado = lbl_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the current serial row, or abandons a new unsaved one, and then reloads the grid and
    ''' starts a blank record. A numeric lbl_ID means the row exists in the database.
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) = True Then

                Select Case MsgBox("Confirma Exclusão da Série : " & txt_Serie.Text & "?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, MsgBoxStyle), My.Application.Info.Title)
                    Case MsgBoxResult.Yes
                        Loading_Inicia(False)
                        ' Deletes by the identity key CD_ID, so only this one row is removed.
                        Deleta_Dados("TBL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE", "(CD_ID = " & CLng(lbl_ID.Text) & ")")

                        '' Abate 1 da Quantidade atual
                        Linha_Atual = Linha_Atual - 1

                        ' Renumbers the remaining items of this entry and item so that CD_ITEM has
                        ' no gap where the deleted row was.
                        Atualiza_Item()
                    Case MsgBoxResult.No
                        ' Declining the delete leaves the form as it was, without reloading the
                        ' grid.
                        Exit Sub
                End Select

            Else
                Select Case MsgBox("Cancelar Cadastro?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, MsgBoxStyle), My.Application.Info.Title)
                    Case MsgBoxResult.No
                        Exit Sub
                End Select

            End If

            ' Both the delete and the cancel of a new record end here. Novo(2) closes TbSerie so
            ' that the next save inserts instead of writing to the removed row.
            Carrega_Grid_Itens()

            Novo(2)

            If txt_Serie.Enabled = True Then
                txt_Serie.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Validates and saves the current serial number. A new row (non-numeric lbl_Item) is inserted
    ''' and an existing one is updated in place, and then the row is reloaded through Localizar.
    ''' Comando is not read.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' The button-state guard stops shortcut keys and the Relatorio, Novo and FormClosing
            ' prompts from saving without the right permissions.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Queues a Tab keystroke that moves focus off the current field, as if the user had
            ' tabbed out.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Trim(txt_Serie.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Número de Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The row count is compared with the text of the pointed quantity, which VB converts
            ' to a number. Example: with a quantity of 5 and 5 rows in the grid, a new serial
            ' (lbl_ID not numeric) is refused and the field cleared, while editing one of the 5
            ' existing rows is still allowed.
            If dgv_Detalhamento.RowCount >= frm_Ordem_Producao_Consumo.txt_NrQuantidade_Apontada.Text Then
                If Not IsNumeric(lbl_ID.Text) Then
                    MsgBox("QUANTIDADE DE SÉRIE ULTRAPASSOU A QUANTIDADE DE PRODUTOS!" & vbCrLf & vbCrLf & "QUANTIDADE DE SÉRIES PERMITIDAS: " & frm_Ordem_Producao_Consumo.txt_NrQuantidade_Apontada.Text, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    txt_Serie.Text = ""
                    Exit Sub
                End If
            End If

            ' Verifica_Numero_Serie gets the product, the serial and the grid. A False result
            ' stops the save before anything is written.
            If Not Verifica_Numero_Serie(frm_Ordem_Producao_Consumo.txt_Produto.Text, txt_Serie.Text, txt_Serie, dgv_Detalhamento) Then
                Exit Sub
            End If

            ' Any error still set on the shared ErrorProvider, such as the empty-serial message
            ' set above, stops the save and moves focus to the first field in error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)

            With TbSerie
                ' When no row is loaded, it opens a query that matches no rows (CD_ENTRADA = 0).
                ' This gives AddNew an updatable recordset of the right shape without fetching
                ' data.
                If .State = 0 Then
                    Dim Ds_Sql As String = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE WHERE (CD_ENTRADA = 0)"
                    .Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Ds_Sql = String.Empty
                End If

                Dim Cd_Item As String = lbl_Item.Text
                ' Only new rows get AddNew, the creating user and a fresh item code. Busca_MaxItem
                ' is scoped to this entry and invoice item, so item numbers start over for each
                ' item.
                If IsNumeric(lbl_Item.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    Cd_Item = Busca_MaxItem("CD_ITEM", "TBL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE", "(CD_ENTRADA = " & CLng(frm_Ordem_Producao_Consumo.ed_Entrada.Text) & ") AND (CD_ITEM_NF = " & CLng(frm_Ordem_Producao_Consumo.ed_Item.Text) & ")")
                End If

                ' The fields below are written on every save, both insert and update. CD_USUARIOAT
                ' and DT_ATUALIZACAO record the last change, and the date comes from the database
                ' server through Busca_DataHora_Servidor.
                .Fields("CD_ENTRADA").Value = frm_Ordem_Producao_Consumo.ed_Entrada.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_ITEM").Value = Cd_Item
                .Fields("CD_ITEM_NF").Value = frm_Ordem_Producao_Consumo.ed_Item.Text
                .Fields("CD_MATERIAL").Value = frm_Ordem_Producao_Consumo.txt_Produto.Text
                .Fields("DS_MATERIAL").Value = frm_Ordem_Producao_Consumo.lbl_Produto.Text
                .Fields("DS_UNIDADE").Value = frm_Ordem_Producao_Consumo.lbl_Unidade.Text

                .Fields("NR_QUANTIDADE_CONSUMO").Value = CDbl(frm_Ordem_Producao_Consumo.txt_NrQuantidade_Apontada.Text)

                .Fields("DS_NR_SERIE").Value = txt_Serie.Text
                .Fields("DS_OBS").Value = txt_OBS.Text

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' Update commits the row. lbl_Item is set only after that, so a failed insert
                ' leaves the form still in new-record state.
                .Update()
                lbl_Item.Text = Cd_Item
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' A new row's identity is read back only after the insert, so that later deletes by
            ' CD_ID can find it.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE")
            End If

            ' Hands the item code to Localizar, which reads Codigo_Pesquisado and resets it to 0.
            Codigo_Pesquisado = lbl_Item.Text

            Localizar()

            Carrega_Grid_Itens()

            ' When the global X_Novo_Registro_Item is set, the New shortcut key is replayed after
            ' the save, so the user goes straight to entering the next serial.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send(("{" & Busca_Descricao_Tecla(Cd_Novo) & "}"))
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Pending field changes are dropped only when the recordset is open and positioned on
            ' a row, so the next save does not carry half-written values.
            If TbSerie.State = 1 AndAlso Not TbSerie.BOF AndAlso Not TbSerie.EOF Then TbSerie.CancelUpdate()
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads one serial row by Codigo_Pesquisado within the current entry and invoice item. It then
    ''' refreshes the header and the grid and puts the buttons in view mode. A Codigo_Pesquisado of
    ''' 0 means nothing was chosen, and the form is left untouched.
    ''' </summary>
    Private Sub Localizar()

        Dim Ds_Sql As String

        Try

            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)

            With TbSerie

                ' Any previous query is closed so that TbSerie points at the requested row before
                ' Gravar updates it.
                If .State = 1 Then
                    .Close()
                End If

                Ds_Sql = "SELECT * FROM DBO.SEL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE WHERE (CD_ENTRADA = " & CLng(frm_Ordem_Producao_Consumo.ed_Entrada.Text) & ") AND (CD_ITEM = " & CLng(Codigo_Pesquisado) & ") AND (CD_ITEM_NF = " & CLng(frm_Ordem_Producao_Consumo.ed_Item.Text) & ")"
                .Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Clearing the shared code right after use keeps a later call from reloading the
                ' same item by accident.
                Codigo_Pesquisado = 0

                Ds_Sql = String.Empty

                ' When no row matches, the method stops after Type_Cast, and the header, grid and
                ' buttons are not refreshed.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Exit Sub
                End If

                ' Each field is copied only when it holds a usable value (numeric, non-null or a
                ' date), so a null column leaves its control as Type_Cast set it.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then lbl_Item.Text = .Fields("CD_ITEM").Value

                If Not IsDBNull(.Fields("DS_NR_SERIE").Value) Then txt_Serie.Text = .Fields("DS_NR_SERIE").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With

            Carrega_Dados_Cabecalho()

            Carrega_Grid_Itens()

            ' View mode also takes the change-log snapshot, so it must run after the fields above
            ' are filled.
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Starts a blank record. Comando 0 is the user's New command: it needs the New button enabled
    ''' and first offers to save an edit in progress. Comando 2 comes from Excluir and closes
    ''' TbSerie so that the next save inserts.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                If btn_Novo.Enabled = False Then Exit Sub

                ' A disabled Editar button here means the current record is being created or
                ' edited.
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox("Salvar Registro?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)
                    End Select
                End If

            End If

            If Comando = 2 Then
                If TbSerie.State = 1 Then
                    TbSerie.Close()
                End If
            End If

            ' Every mode ends here: Controla_Botoes(1) resets the snapshots and copies the header
            ' in again.
            Type_Cast(Me)
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the order header from frm_Ordem_Producao and the consumed item from
    ''' frm_Ordem_Producao_Consumo. Both forms' default instances are read directly, so their
    ''' current screen values decide which entry and item this form works on.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ' ed_Lancamento becomes the CD_ENTRADA that the grid, the report and Atualiza_Item
            ' filter on.
            ed_Lancamento.Text = frm_Ordem_Producao.lbl_Cod.Text
            ed_Cliente.Text = frm_Ordem_Producao.txt_Cliente.Text
            lbl_Cliente.Text = frm_Ordem_Producao.lbl_Cliente.Text
            ed_DtEmissao.Text = frm_Ordem_Producao.txt_DtEntrada.Text
            ed_Usuario.Text = frm_Ordem_Producao.lbl_Usuario.Text

            ed_Produto.Text = frm_Ordem_Producao_Consumo.txt_Produto.Text
            lbl_Produto.Text = frm_Ordem_Producao_Consumo.lbl_Produto.Text
            ed_Item.Text = frm_Ordem_Producao_Consumo.ed_Item.Text
            ' The pointed quantity shown here is the same value that Gravar and FormClosing
            ' compare with the grid row count.
            ed_NrQuantidade.Text = frm_Ordem_Producao_Consumo.txt_NrQuantidade_Apontada.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Renumbers CD_ITEM as 1, 2, 3... in the current CD_ITEM order for this entry and invoice
    ''' item. Example: after item 2 of items 1, 2 and 3 is deleted, the rows read are 1 and 3. Row 1
    ''' is set to 1 (no change) and row 3 becomes 2. Each new number is no larger than the old one,
    ''' and lower numbers already belong to rows that were processed, so each UPDATE matches only
    ''' its own row as long as item codes are unique in this scope.
    ''' </summary>
    Private Sub Atualiza_Item()

        Dim TbItens As New ADODB.Recordset
        Dim DsSQL As String

        Try

            With TbItens

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                DsSQL = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE WHERE (CD_ENTRADA = " & CLng(ed_Lancamento.Text) & ") AND (CD_ITEM_NF = " & CLng(frm_Ordem_Producao_Consumo.ed_Item.Text) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbItens, DsSQL)
                DsSQL = String.Empty

                ' An empty result, for example after the last serial is deleted, skips the loop
                ' and just closes the recordset.
                If .RecordCount > 0 Then

                    Dim ISeq As Integer = 1

                    .MoveFirst()
                    Do While Not .EOF
                        ' The invoice item number is passed as the value for the ? placeholder,
                        ' and the other values are joined into the SQL text.
                        Executar_Consulta("UPDATE DBO.TBL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE SET CD_ITEM = " & ISeq & " WHERE (CD_ENTRADA = " & CLng(ed_Lancamento.Text) & ") AND (CD_ITEM_NF = ?) AND (CD_ITEM = " & CLng(.Fields("CD_ITEM").Value) & ")", CLng(frm_Ordem_Producao_Consumo.ed_Item.Text))
                        ISeq = ISeq + 1
                        .MoveNext()
                    Loop

                End If

                .Close()

            End With

            TbItens = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the SEL_ view for this entry and invoice item, sorted by CD_ITEM.
    ''' Each call binds a new DataSet and BindingSource, so the grid always shows what the database
    ''' holds after a save, delete or import.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Dim Ds_Sql As String

        Try

            Dim ds_Gride As New DataSet
            Dim Bds_Gride As New BindingSource

            Ds_Sql = "SELECT * FROM DBO.SEL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE WHERE (CD_ENTRADA = " & CLng(ed_Lancamento.Text) & ") AND (CD_ITEM_NF = " & CLng(frm_Ordem_Producao_Consumo.ed_Item.Text) & ") ORDER BY CD_ITEM"

            '' Inclui Pesquisa que retornará Recordset
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Loading_Inicia(False)
            Set_Data_Pesquisa(Ds_Sql, ds_Gride, "SEL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE", 0)

            Bds_Gride.DataSource = ds_Gride
            Bds_Gride.DataMember = ds_Gride.Tables("SEL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE").TableName
            dgv_Detalhamento.DataSource = Bds_Gride

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Only an index above zero is reselected, because row 0 is already selected after
                ' binding. After a delete that takes Linha_Atual to 0 or −1, the selection stays
                ' on the first row.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Loading_Fim(False)

            Ds_Sql = String.Empty

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Centers the header of the second column and turns off column generation. Shown calls it
    ''' before the grid is first bound, so rebinding in Carrega_Grid_Itens keeps only the designer's
    ''' columns.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Closes both recordsets if they are open and drops their references before the form is
    ''' released.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Consumo_Numero_Serie_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbSerie.State = 1 Then
                TbSerie.Close()
            End If

            TbSerie = Nothing


            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If

            TbPermissoes = Nothing
            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Runs two checks before the form closes. The first is a warning when the number of serials
    ''' differs from the pointed quantity. The second, only for users with edit rights, is a save
    ''' prompt when a record is being edited. Either check can cancel the close.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Consumo_Numero_Serie_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' Example: with a quantity of 3 and 2 serials entered, the user must confirm, and the
            ' default button is No, which keeps the form open.
            If dgv_Detalhamento.RowCount <> frm_Ordem_Producao_Consumo.txt_NrQuantidade_Apontada.Text Then
                If MsgBox("A Quantidade de Números de Série Cadastradas é diferente da Quantidade de Produtos da Ordem de Serviço!" & vbCrLf & "Confirma Fechar Cadastro de Séries?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, MsgBoxStyle), My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed straight away
                            ' after the changes are discarded.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                ' Errors still on the ErrorProvider, for example after a failed save from the Yes
                ' answer, keep the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Central dispatcher for the command keys. Each toolbar button sends the same key, so a change
    ''' made here applies to both routes. A key is acted on only without Shift, and only the first
    ''' match runs.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Consumo_Numero_Serie_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Novo(0)
                If txt_Serie.Enabled = True Then
                    txt_Serie.Focus()
                End If
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If txt_Serie.Enabled = True Then
                    txt_Serie.Focus()
                End If
                ' Focus is set before Cancelar, so the serial field is active when the record is
                ' reloaded or cleared.
                Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE", "SEL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Ordem_Producao_Consumo_Numero_Serie_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            ' Enter_Tab receives every key press on the form.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The order of steps matters. Permissions come first because Novo(0) at the end calls
    ''' Controla_Botoes, which reads TbPermissoes. TbSerie gets its connection and client cursor
    ''' here because Gravar and Localizar open it later without setting them.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Consumo_Numero_Serie_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            TbSerie.ActiveConnection = CnBanco
            TbSerie.CursorLocation = CursorLocationEnum.adUseClient

            ' Adds up the pointed quantity of this entry and consumption item in the database,
            ' using the two key fields on the consumption form.
            Nr_Total_Itens_NF = Sum_Campo_Tabela("NR_QUANTIDADE_APONTADA", "TBL_ORDEM_PRODUCAO_CONSUMO", "(CD_ENTRADA = " & CLng(frm_Ordem_Producao_Consumo.ed_Entrada.Text) & ") AND (CD_ITEM = " & CLng(frm_Ordem_Producao_Consumo.ed_Item.Text) & ")")

            Gera_Dados_Numeros_Series()

            Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Serie_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Serie.GotFocus
        ComFocus(Me, txt_Serie, "Número de Série.", 0)
    End Sub

    Private Sub txt_Serie_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Serie.KeyPress
        ' Every typed character passes through Letras before it reaches the serial field.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Serie_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Serie.LostFocus
        SemFocus(Me, txt_Serie, 1)
    End Sub

    ''' <summary>
    ''' Marks an empty serial as an error and clears the mark otherwise. When Verifica_Numero_Serie
    ''' accepts the serial, it fills the observations from the stock serial-number table for the
    ''' same product.
    ''' </summary>
    Private Sub txt_Serie_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Serie.Validating

        Try
            ' Text equal to txt_DescCampo is skipped, so no check or lookup is run for it.
            If txt_Serie.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Serie.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Número de Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_Numero_Serie(frm_Ordem_Producao_Consumo.txt_Produto.Text, txt_Serie.Text, txt_Serie, dgv_Detalhamento) Then
                ' Single quotes in the serial are doubled, so the value stays a single SQL string
                ' literal.
                txt_OBS.Text = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_OBS", "DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE", "(DS_NR_SERIE = '" & Replace(txt_Serie.Text, "'", "''") & "') AND (CD_MATERIAL = " & CLng(frm_Ordem_Producao_Consumo.txt_Produto.Text) & ")", "", "")
            Else
                txt_OBS.Text = ""
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_OBS.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    ''' <summary>
    ''' Enter in the observations field is the last step of data entry. After confirmation (default
    ''' No) it saves, as the Save key does.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If MsgBox("Confirma Gravar o Item?", CType(MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
        Gravar(0)
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

        Try
            ' Replays the matching shortcut key, so the click takes the same path through KeyDown
            ' with the same enablement checks.
            SendKeys.Send(("{" & Busca_Descricao_Tecla(Cd_Novo) & "}"))
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try
            SendKeys.Send(("{" & Busca_Descricao_Tecla(Cd_Editar) & "}"))
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send(("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}"))
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send(("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}"))
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send(("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}"))
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send(("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}"))
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send(("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}"))
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send(("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}"))
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send(("{" & Busca_Descricao_Tecla(Cd_Sair) & "}"))
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Serie_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Serie.TextChanged

    End Sub

    Private Sub frm_Ordem_Producao_Consumo_Numero_Serie_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            ' frm_Nome is a shared value set by the form that opened this one, and
            ' "CHAMOU_CADASTRO" marks an opening for edit.
            Select Case frm_Nome

                '' Chamou o Cadastro para Edição
                Case "CHAMOU_CADASTRO"

                    ' When opened for editing with an item chosen, Localizar loads the header and
                    ' grid itself. The rest of the setup below, including maximizing, is skipped.
                    If Codigo_Pesquisado > 0 Then
                        Alinha_Header()
                        Localizar()
                        Exit Sub
                    End If

            End Select

            '' Alinha Coluna de Grid
            Alinha_Header()

            '' Carrega Dados Padrão
            Carrega_Dados_Cabecalho()

            '' Carrega Grid de Itens
            Carrega_Grid_Itens()

            ' Only the normal opening path maximizes the window; the editing path returns before
            ' this line.
            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The change history is offered only for a saved item. frm_Nome tells the log search which
        ' form called it.
        If IsNumeric(lbl_Item.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try

            ' An empty grid is ignored, so CurrentRow is never read when there are no rows.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' Loads the clicked row by its item code and keeps its index, so the reload after
            ' Localizar selects the same row again.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value

            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Numero_Serie_Disponivel_Click(sender As System.Object, e As System.EventArgs) Handles btn_Numero_Serie_Disponivel.Click

        ' frm_Nome tells the serial-number search which form called it.
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqNumero_Serie, "", False, False)

    End Sub

    Private Sub btnImportarArquivo_Click(sender As Object, e As EventArgs) Handles btnImportarArquivo.Click
        Try
            Dim openFileDialog As New OpenFileDialog With {
                .Title = "Selecione o Arquivo.",
                .Filter = "Documento (*.xlsx) |*.xlsx"
            }

            If openFileDialog.ShowDialog() = DialogResult.OK Then
                ' The import service gets the chosen spreadsheet path, the entry, product and item
                ' numbers, the user, the pointed quantity and a database context from the IoC
                ' kernel. The CInt and CDec conversions raise on non-numeric header fields, and
                ' Trata_Erros reports that before any import starts.
                Dim servico = New Mivorio.Empresarial.Negocios.Importacoes.ImportarNumeroSerieServico(Of Mivorio.Empresarial.BD.Tabelas.OrdemProducaoItemNumeroSerie)(openFileDialog.FileName, CInt(ed_Lancamento.Text), CInt(ed_Produto.Text), CInt(ed_Item.Text), CInt(Codigo_Usuario), CDec(ed_NrQuantidade.Text), Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)())

                st_Status.Text = "Aguarde... Importando Registros."
                Application.DoEvents()

                ' The item number passed here comes from the consumption form and not from
                ' ed_Item. Both hold the same value after Carrega_Dados_Cabecalho.
                servico.ImportarNumeroSerie(CInt(frm_Ordem_Producao_Consumo.ed_Item.Text))

                ' The grid is reloaded so the imported rows appear. The current record and buttons
                ' are left as they were.
                Carrega_Grid_Itens()

                st_Status.Text = "Pronto."
                Application.DoEvents()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
