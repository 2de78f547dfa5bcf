''' <summary>
''' Edits the delivery addresses of the entity open in frm_Clientes, where each row is keyed by
''' CD_ENTIDADE (taken from frm_Clientes.lbl_Cod) and a per-entity item number CD_ITEM. Load reads
''' the user's permissions and calls Novo(0), which uses Controla_Botoes(1) to prepare a blank
''' record; Shown then either locates the item held in Codigo_Pesquisado or fills the header and the
''' grid. Toolbar buttons queue their configured key with SendKeys, so every action enters through
''' the KeyDown dispatcher, which calls Novo, Gravar, Alterar, Excluir, Cancelar or Relatorio. A
''' numeric lbl_ID marks a stored record, and a disabled btn_Editar marks an open edit; both tests
''' recur in the save prompts. Gravar writes through the shared TbEntidade_Endereco_Entrega
''' recordset and then reloads the row with Localizar, which ends in browse mode through
''' Controla_Botoes(4).
''' </summary>
Public Class frm_Entidades_Endereco_Entrega
    ''' <summary>
    ''' Shared write recordset. Load gives it the connection and cursor location 3 (client side).
    ''' Gravar opens it on an empty filter to add a row. Localizar reopens it on the row it found,
    ''' so a later Gravar updates that same row in place.
    ''' </summary>
    Private TbEntidade_Endereco_Entrega As ADODB.Recordset = New ADODB.Recordset()
    ''' <summary>
    ''' Permission row filled in Load by Get_Permissao_Usuario. Its X_INCLUIR, X_ALTERAR and
    ''' X_EXCLUIR flags decide the button and field states in Controla_Botoes, Relatorio and
    ''' FormClosing, so it must be open before any of those run.
    ''' </summary>
    Private TbPermissoes As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Grid row index remembered from a double click. Carrega_Grid_Itens reselects this row when it
    ''' is above 0. Excluir lowers it by one after a delete, so deleting the row at index 3 leaves
    ''' index 2 selected.
    ''' </summary>
    Dim Linha_Atual As Integer
    Dim CEP As String
    Dim _dsUF As String
    ''' <summary>
    ''' Screen snapshots from Carrega_Vetor_Dados_Tela. A length of 1 (as set by ReDim(0)) means no
    ''' record has been captured yet. A longer previous snapshot lets Controla_Botoes(4) pass a
    ''' before-and-after pair to Grava_Vetor_Dados_Tela.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Opens TbPermissoes on the permission view for this form and the current user, and marks the
    ''' title read-only when none of the three flags is set. No value is assigned to the function
    ''' result, so a caller receives 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            Dim SqlPermissoes As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SqlPermissoes)
            SqlPermissoes = String.Empty

            ' The flags are read from the current row. If the query returns no row, ADO raises on
            ' the field access and the Catch reports it through Trata_Erros.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    Private Sub Carrega_Imagens()
        Try
            ' The indices are positions in the main form's shared image list. Index 96 is the
            ' image for the change-history button.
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

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 1 prepares a new record, 3 opens the shown record for editing and 4 returns to
    ''' browse mode; any other value only updates the status text. A user with no include, delete or
    ''' alter permission takes the read-only branch whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            ' In the read-only branch the four editing buttons are turned off and Habilita_Campo
            ' receives 2. btn_Cancelar is left in whatever state it already had.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Quando For Novo
                        ' Delete stays enabled on a new record so that Excluir can offer to
                        ' abandon it through its "Cancelar Cadastro?" branch.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Both snapshots are reset so the next browse-mode capture does not
                        ' compare the record shown before against the new one. After this reset,
                        ' the first Controla_Botoes(4) sees Anterior with length 1 and skips the
                        ' history write.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The next item number is taken for the entity in frm_Clientes.lbl_Cod.
                        ' CLng(Val(...)) turns non-numeric text into 0, so a blank code searches
                        ' entity 0.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ENTIDADES_ENDERECO_ENTREGA", "CD_ENTIDADE = " & CLng(Val(frm_Clientes.lbl_Cod.Text)))

                        Call Formata_Campos()
                        ' The header is refilled after the item number, because Type_Cast in the
                        ' callers may have cleared these fields.
                        Call Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()

                        If txt_NrCNPJ.Enabled Then
                            txt_NrCNPJ.Focus()
                        End If
                    Case 3 'Quando For Alterar
                        ' Without X_ALTERAR this case changes nothing and the form stays in browse
                        ' mode. In practice btn_Editar is only enabled in case 4 when X_ALTERAR is
                        ' set, and Alterar checks it before calling here.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            btn_Excluir.Enabled = If(TbPermissoes.Fields("X_EXCLUIR").Value = True, True, False)
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4 'Quando For Localizar
                        ' Browse mode: fields receive Habilita_Campo(2), Save, Delete and Cancel
                        ' are off, and New and Edit follow the include and alter flags.
                        Call Habilita_Campo(2, Me)

                        btn_Novo.Enabled = If(TbPermissoes.Fields("X_INCLUIR").Value = True, True, False)

                        btn_Salvar.Enabled = False
                        btn_Editar.Enabled = If(TbPermissoes.Fields("X_ALTERAR").Value = True, True, False)
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' The snapshot is taken after the record has been copied onto the screen,
                        ' which is why Localizar calls this case last.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Example: open item 2 (first capture, no write), edit it and save.
                        ' Gravar's Localizar runs this case again; Anterior now holds the pre-edit
                        ' capture, so both arrays are passed and the differences can be recorded
                        ' against lbl_ID.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_ENDERECO_ENTREGA", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure the shown record is stored before printing. An unsaved new record is saved first,
    ''' and printing is abandoned if lbl_ID is still not numeric afterward, which means validation
    ''' or the insert did not succeed.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then
                    Exit Sub
                End If
            Else
                ' A disabled btn_Editar means the form is in new or edit mode. The user is asked
                ' to save only when they hold alter permission.
                If TbPermissoes.Fields("X_ALTERAR").Value = True And btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Ds_Formula_Relatorio is assigned before Centra_Relatorio is called, filtering the
            ' report on the entity in ed_Entidade. Entity 25, for example, gives
            ' "{SEL_ENTIDADES_ENDERECO_ENTREGA.CD_ENTIDADE} = 25".
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_ENDERECO_ENTREGA.CD_ENTIDADE} = " & CLng(Val(ed_Entidade.Text))

            Centra_Relatorio("rel_Vendedor_Comissao.lay", "DADOS DA COMISSÃO.", "Relatório de Comissão Agrupada", Nothing, "", 0)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Alterar()
        Try
            ' KeyDown calls this whatever the button state is, so the button's Enabled flag
            ' doubles as the permission and mode check.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            ' Focus goes to the CEP box because a valid CEP there fills the city, district and
            ' street through Get_CEP.
            If txt_CEP_Entrega.Enabled Then txt_CEP_Entrega.Focus()

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Cancelar()
        Try
            ' A stored record is discarded by reloading its item through Localizar. A new record
            ' is discarded by Type_Cast(Me), followed by a fresh new-record setup with the next
            ' item number.
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Excluir()
        Try
            ' The enabled state of btn_Excluir carries the permission check, because KeyDown
            ' reaches this method directly.
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                ' DefaultButton2 makes "No" the default, so pressing Enter at the prompt does not
                ' delete.
                If MsgBox("Confirma Exclusão da Endereço de : " & lbl_Cidade_Entrega.Text & "?", MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)

                ' The row is deleted by entity and item number, not by CD_ID, so ed_Item must
                ' still hold the item that Localizar loaded.
                Call Deleta_Dados("TBL_ENTIDADES_ENDERECO_ENTREGA", "(CD_ENTIDADE = " & CLng(Val(ed_Entidade.Text)) & ") AND (CD_ITEM = " & CLng(Val(ed_Item.Text)) & ")")

                Linha_Atual = Linha_Atual - 1

                ' The renumbering must run after the delete and before the grid reload, so the
                ' grid shows items 1..n without a gap.
                Call Atualiza_Item()
                ' lbl_ID still holds the deleted row's ID at this point, which satisfies the
                ' numeric check inside AtualizaDataAtualizacaoEntidade and lets the entity's
                ' update date be stamped.
                Call AtualizaDataAtualizacaoEntidade()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            Call Carrega_Grid_Itens()

            ' Novo(2) skips the save prompt and closes the shared recordset, so the next Gravar
            ' reopens it on the empty filter and inserts.
            Call Novo(2)

            If txt_CEP_Entrega.Enabled Then txt_CEP_Entrega.Focus()

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the required fields, inserts or updates one row through the shared recordset, and
    ''' then reloads the saved item so the form returns to browse mode with lbl_ID set.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' The queued TAB is handled by the DoEvents below. Focus leaves the current box, so
            ' its Validating handler can set or clear its error before Verifica_ErrorProvider
            ' looks at them.
            System.Windows.Forms.SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            ' Errors collect on the main form's shared ErrorProvider, together with any left by
            ' the CEP, city and CNPJ Validating handlers. Verifica_ErrorProvider then blocks the
            ' save if any error remains.
            If Not IsNumeric(txt_Cidade_Entrega.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Entrega, "Código da Cidade é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If Trim(txt_CEP_Entrega.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Entrega, "Número CEP é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            With TbEntidade_Endereco_Entrega
                Dim Sql As String

                ' A closed recordset, or one still positioned on an earlier record while a new one
                ' is being entered, is opened on the CD_ENTIDADE = 0 filter only to get an
                ' updatable set for AddNew. Otherwise it is still on the row Localizar loaded, and
                ' the assignments below update that row.
                If TbEntidade_Endereco_Entrega.State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_ENTIDADES_ENDERECO_ENTREGA WHERE (CD_ENTIDADE = 0)"

                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                    Sql = String.Empty
                ElseIf Not IsNumeric(lbl_ID.Text) Then
                    .Close()
                    Sql = "SELECT * FROM DBO.TBL_ENTIDADES_ENDERECO_ENTREGA WHERE (CD_ENTIDADE = 0)"
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                    Sql = String.Empty
                End If

                If Not IsNumeric(lbl_ID.Text) Then
                    ' CD_USUARIO is written only on insert, so it keeps the creator. CD_USUARIOAT
                    ' is overwritten on every save.
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                ' CD_ITEM and CD_ENTIDADE are rewritten on each save from the header fields that
                ' Controla_Botoes(1) and Carrega_Dados_Cabecalho filled.
                .Fields("CD_ITEM").Value = ed_Item.Text

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ENTIDADE").Value = ed_Entidade.Text
                ' Optional fields become DBNull when blank. The number and the city are stored
                ' only when numeric, so a house number such as "12A" is saved as null.
                If IsNumeric(txt_Numero_Entrega.Text) Then .Fields("NR_NUMERO_ENTREGA").Value = txt_Numero_Entrega.Text Else .Fields("NR_NUMERO_ENTREGA").Value = DBNull.Value
                If Trim(txt_Complemento_Entrega.Text) <> "" Then .Fields("DS_COMPLEMENTO_ENTREGA").Value = txt_Complemento_Entrega.Text Else .Fields("DS_COMPLEMENTO_ENTREGA").Value = DBNull.Value
                If IsNumeric(txt_Cidade_Entrega.Text) Then .Fields("CD_CIDADE_ENTREGA").Value = txt_Cidade_Entrega.Text Else .Fields("CD_CIDADE_ENTREGA").Value = DBNull.Value
                If Trim(txt_Endereco_Entrega.Text) <> "" Then .Fields("DS_ENDERECO_ENTREGA").Value = txt_Endereco_Entrega.Text Else .Fields("DS_ENDERECO_ENTREGA").Value = DBNull.Value
                If Trim(txt_CxPostal_Entrega.Text) <> "" Then .Fields("NR_CAIXAPOSTAL_ENTREGA").Value = txt_CxPostal_Entrega.Text Else .Fields("NR_CAIXAPOSTAL_ENTREGA").Value = DBNull.Value
                If Trim(txt_Bairro_Entrega.Text) <> "" Then .Fields("DS_BAIRRO_ENTREGA").Value = txt_Bairro_Entrega.Text Else .Fields("DS_BAIRRO_ENTREGA").Value = DBNull.Value
                If Trim(txt_CEP_Entrega.Text) <> "" Then .Fields("NR_CEP_ENTREGA").Value = txt_CEP_Entrega.Text Else .Fields("NR_CEP_ENTREGA").Value = DBNull.Value
                If Trim(txt_Letra_Entrega.Text) <> "" Then .Fields("DS_LETRA_ENTREGA").Value = txt_Letra_Entrega.Text Else .Fields("DS_LETRA_ENTREGA").Value = DBNull.Value
                If Trim(txt_NrCNPJ.Text) <> "" Then .Fields("NR_CPFCNPJ").Value = txt_NrCNPJ.Text Else .Fields("NR_CPFCNPJ").Value = DBNull.Value

                ' The update time comes from the database server through
                ' Busca_DataHora_Servidor(4), not from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert, the new CD_ID is read back from the recordset that Update just
            ' wrote. Both branches then reload the item through Localizar, which reopens the
            ' recordset on the saved row, so a second save updates it instead of inserting a
            ' duplicate.
            If Not IsNumeric((lbl_ID.Text)) Then
                Me.lbl_ID.Text = TbEntidade_Endereco_Entrega.Fields("CD_ID").Value

                Codigo_Pesquisado = ed_Item.Text

                Call Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            End If

            Call Carrega_Grid_Itens()

            ' When X_Novo_Registro_Item is set, the New key is queued after a save, so another
            ' address starts at once.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            Call AtualizaDataAtualizacaoEntidade()

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            ' A failed AddNew or edit is cancelled when the recordset is open and positioned, so
            ' the pending row is not carried into the next save.
            If TbEntidade_Endereco_Entrega.State = 1 AndAlso Not TbEntidade_Endereco_Entrega.BOF AndAlso Not TbEntidade_Endereco_Entrega.EOF Then TbEntidade_Endereco_Entrega.CancelUpdate()

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Codigo_Pesquisado holds the item number to show. A value of 0 means there is nothing to do,
    ''' and it is reset to 0 after the query so a later call cannot reuse it by mistake.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' Type_Cast(Me) runs before any field is filled; fields whose column is null below
            ' keep whatever it left.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            With TbEntidade_Endereco_Entrega
                If .State = 1 Then .Close()

                ' The entity comes from frm_Clientes.lbl_Cod rather than ed_Entidade, because the
                ' header is only refreshed after the load. The SEL_ view also supplies the login
                ' and city name columns read below.
                Dim Sql As String = "SELECT * FROM DBO.SEL_ENTIDADES_ENDERECO_ENTREGA WHERE (CD_ENTIDADE = " & CLng(Val(frm_Clientes.lbl_Cod.Text)) & ") AND (CD_ITEM = " & CLng(Val(Codigo_Pesquisado)) & ")"
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                Codigo_Pesquisado = 0

                Sql = String.Empty

                ' RecordCount is reliable here because the recordset uses a client-side cursor.
                ' When the item is not found, the form goes to browse mode with the fields as
                ' Type_Cast left them.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Each control is filled only when the column is numeric, a date or non-null, so a
                ' null column never raises an error on assignment to Text.
                If IsNumeric(.Fields("CD_ID").Value) Then Me.lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then Me.ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("NR_NUMERO_ENTREGA").Value) Then Me.txt_Numero_Entrega.Text = .Fields("NR_NUMERO_ENTREGA").Value
                If IsNumeric(.Fields("CD_CIDADE_ENTREGA").Value) Then Me.txt_Cidade_Entrega.Text = .Fields("CD_CIDADE_ENTREGA").Value
                If Not IsDBNull(.Fields("DS_COMPLEMENTO_ENTREGA").Value) Then txt_Complemento_Entrega.Text = .Fields("DS_COMPLEMENTO_ENTREGA").Value
                If Not IsDBNull(.Fields("DS_ENDERECO_ENTREGA").Value) Then txt_Endereco_Entrega.Text = .Fields("DS_ENDERECO_ENTREGA").Value
                If Not IsDBNull(.Fields("NR_CAIXAPOSTAL_ENTREGA").Value) Then txt_CxPostal_Entrega.Text = .Fields("NR_CAIXAPOSTAL_ENTREGA").Value
                If Not IsDBNull(.Fields("DS_BAIRRO_ENTREGA").Value) Then txt_Bairro_Entrega.Text = .Fields("DS_BAIRRO_ENTREGA").Value
                If Not IsDBNull(.Fields("NR_CEP_ENTREGA").Value) Then txt_CEP_Entrega.Text = .Fields("NR_CEP_ENTREGA").Value
                If Not IsDBNull(.Fields("DS_LETRA_ENTREGA").Value) Then txt_Letra_Entrega.Text = .Fields("DS_LETRA_ENTREGA").Value

                If Not IsDBNull(.Fields("NR_CPFCNPJ").Value) Then txt_NrCNPJ.Text = .Fields("NR_CPFCNPJ").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                ' The city label reads as "name/UF", the same shape the city Validating handler
                ' writes.
                If Not IsDBNull(.Fields("DS_CIDADE_ENTREGA").Value) Then Me.lbl_Cidade_Entrega.Text = .Fields("DS_CIDADE_ENTREGA").Value & "/" & .Fields("DS_UF_ENTREGA").Value
            End With

            ' The order matters: the header and grid are refreshed first, and Controla_Botoes(4)
            ' runs last so its snapshot sees the fully loaded screen.
            Call Carrega_Dados_Cabecalho()

            Call Carrega_Grid_Itens()

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is the user's New action: it checks btn_Novo and offers to save an open edit.
    ''' Comando 2 comes from Excluir and closes the shared recordset. Any other value skips both
    ''' steps.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then
                If Me.btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' After a successful Gravar, Localizar's Controla_Botoes(4) turns Save
                        ' off. Save still being enabled means validation stopped the save, so New
                        ' is abandoned and the typed data stays on screen.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                If Me.TbEntidade_Endereco_Entrega.State = 1 Then
                    Me.TbEntidade_Endereco_Entrega.Close()
                End If
            End If

            Call Type_Cast(Me)
            Call Formata_Campos()

            ' Controla_Botoes(1) assigns the next item number and the header, and clears the
            ' shared error icons.
            Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the entity code, name and user from frm_Clientes. The emission date is the client's
    ''' registration date as dd/MM/yyyy, or the server's date from Busca_DataHora_Servidor(1) when
    ''' that label does not hold a date.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()

            Me.ed_Entidade.Text = frm_Clientes.lbl_Cod.Text
            Me.lbl_Entidade.Text = frm_Clientes.txt_Entidade.Text

            If IsDate(frm_Clientes.lbl_DtCadastro.Text) Then Me.ed_DtEmissao.Text = Format(CDate(frm_Clientes.lbl_DtCadastro.Text), "dd/MM/yyyy") Else Me.ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
            Me.ed_Usuario.Text = frm_Clientes.lbl_Usuario.Text

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Stamps TBL_ENTIDADES.DT_ATUALIZACAO with the database server's GETDATE(), but only when both
    ''' lbl_ID and ed_Entidade are numeric and the entity row exists. Gravar and Excluir call it
    ''' after their own writes.
    ''' </summary>
    Private Sub AtualizaDataAtualizacaoEntidade()
        If IsNumeric((Me.lbl_ID.Text)) AndAlso IsNumeric(ed_Entidade.Text) Then
            Dim RS As New ADODB.Recordset

            Try
                With RS
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3

                    Dim Sql As String = "SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & CLng(Val(ed_Entidade.Text)) & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS, Sql)

                    Sql = String.Empty

                    If .RecordCount > 0 Then
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES SET DT_ATUALIZACAO = GETDATE() WHERE (CD_ENTIDADE = " & CLng(Val(ed_Entidade.Text)) & ")")
                    End If

                    .Close()
                End With

                RS = Nothing

            Catch ex As System.Exception
                ' The recordset here is read-only in use; the CancelUpdate guard only runs when it
                ' is open and positioned on a row.
                If RS.State = 1 AndAlso Not RS.BOF AndAlso Not RS.EOF Then RS.CancelUpdate()
                Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Only updates the status text; Controla_Botoes(1) and Gravar call it before filling and
    ''' saving the fields.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Carrega_Grid_Itens()
        Try
            ' A new DataSet and BindingSource are built on each call and replace the grid's
            ' DataSource, so the grid always shows the current database rows in CD_ITEM order.
            Dim gDataSet As DataSet = New DataSet()
            Dim BindingSource1 As BindingSource = New BindingSource()
            Dim Sql As String = "SELECT * FROM DBO.SEL_ENTIDADES_ENDERECO_ENTREGA WHERE (CD_ENTIDADE = " & CLng(Val(Me.ed_Entidade.Text)) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(Sql, gDataSet, "SEL_ENTIDADES_ENDERECO_ENTREGA", 0)

            BindingSource1.DataSource = gDataSet
            BindingSource1.DataMember = gDataSet.Tables("SEL_ENTIDADES_ENDERECO_ENTREGA").TableName

            Me.dgv_Detalhamento.DataSource = BindingSource1

            If Me.dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' The code clears row 0 before selecting the remembered row. A Linha_Atual of 0 or
                ' below leaves the selection as it is.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            ' This stops the indicator started by Loading_Inicia in Gravar, Localizar and Excluir.
            ' Localizar's exit for an item not found stops it itself.
            Call Loading_Fim(False)

            Sql = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers the entity's items as 1, 2, 3... in their current CD_ITEM order, one UPDATE per
    ''' row. Because the rows are walked in ascending order and numbers only go down, a target
    ''' number is always free. Example: items 1, 3 and 4 after a delete become 1 (1→1), 2 (3→2) and
    ''' 3 (4→3, since 3 was already moved).
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim RS As New ADODB.Recordset
            Dim Sql As String

            With RS
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3

                Sql = "SELECT * FROM DBO.TBL_ENTIDADES_ENDERECO_ENTREGA WHERE (CD_ENTIDADE = " & CLng(Val(ed_Entidade.Text)) & ") ORDER BY CD_ITEM"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS, Sql)

                Sql = String.Empty

                ' With no remaining rows, the loop is skipped and nothing is updated.
                If .RecordCount > 0 Then
                    Dim Linha As Integer = 1

                    .MoveFirst()

                    While Not .EOF
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES_ENDERECO_ENTREGA SET CD_ITEM = " & Linha & " WHERE (CD_ENTIDADE = " & CLng(Val(ed_Entidade.Text)) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        Linha = Linha + 1

                        .MoveNext()
                    End While
                End If

                .Close()
            End With

            RS = Nothing

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Centers three column headers and turns off AutoGenerateColumns. Shown calls it before the
    ''' first grid load, so the columns are looked up by the names set on the grid.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_CIDADE_ENTREGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_UF_ENTREGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when a request to url gets any response, and otherwise shows a message asking
    ''' for manual address entry and returns False. The Uri is built before the Try, so an invalid
    ''' url raises to the caller instead of showing the message.
    ''' </summary>
    Public Function ConexaoInternet(ByVal url As String) As Boolean
        Dim moConOnline = System.Net.WebRequest.Create(New System.Uri(url))

        Try
            moConOnline.GetResponse().Close()

            moConOnline = Nothing

            Return True

        Catch ex As Exception
            MsgBox("Não  Foi Possivel Acessar a Internet. Informe Manualmente os Dados do Endereço.", vbCritical + vbOKOnly, My.Application.Info.Title)

            moConOnline = Nothing

            Return False
        End Try
    End Function
    ''' <summary>
    ''' Closes both recordsets only when they are open (State 1), then releases the form through
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Entidades_Endereco_Entrega_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbEntidade_Endereco_Entrega.State = 1 Then TbEntidade_Endereco_Entrega.Close()
            TbEntidade_Endereco_Entrega = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Maps each configured key to an action; the toolbar buttons reach these same branches through
    ''' SendKeys. The e.Shift = 0 test makes each branch apply only when Shift is not held.
    ''' </summary>
    Private Sub frm_Entidades_Endereco_Entrega_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                If txt_CEP_Entrega.Enabled Then txt_CEP_Entrega.Focus()
                Call Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_CEP_Entrega.Enabled Then txt_CEP_Entrega.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_ENTIDADES_ENDERECO_ENTREGA", "SEL_ENTIDADES_ENDERECO_ENTREGA")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Entidades_Endereco_Entrega_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key press on the form.
            Call Enter_Tab(Me, e)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Entidades_Endereco_Entrega_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' When this form is opened from the client registration screen with an item in
            ' Codigo_Pesquisado, it returns right after Localizar. In that case the header
            ' alignment, focus and maximizing below are skipped.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()

            If txt_NrCNPJ.Enabled Then
                txt_NrCNPJ.Focus()
            End If

            'INICIA A FORM MAXIMIZADA PARA APRESENTAR MELHOR EM TELAS COM DIFERENTES RESOLUÇÕES.
            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Entidades_Endereco_Entrega_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Permissions are loaded first because Carrega_Imagens is followed by Novo(0), and
            ' Controla_Botoes reads TbPermissoes. Giving the shared recordset its connection also
            ' has to happen before any Gravar or Localizar.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbEntidade_Endereco_Entrega
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Entidades_Endereco_Entrega_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Only a user with alter permission is prompted, and only while an edit is open
            ' (btn_Editar disabled). Cancel keeps the form open, Yes tries to save, and No clears
            ' the error icons.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the form disposes itself after the
                            ' user chooses not to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If

                ' Errors still present, for example after Yes when validation stops Gravar, cancel
                ' the close. After No the errors were just cleared, so the close goes ahead.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each toolbar button queues the key configured for its action, so a click runs through the
    ''' same KeyDown branch and the same guards as the keyboard shortcut.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' Double-clicking loads the item of the current row and remembers its index, so
            ' Carrega_Grid_Itens can reselect it after Localizar refreshes the grid.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Only a stored record (numeric lbl_ID) opens the change-history search form. frm_Nome is
        ' set to this form's name first.
        If IsNumeric((Me.lbl_ID.Text)) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    Private Sub txt_CEP_Entrega_GotFocus(sender As Object, e As EventArgs) Handles txt_CEP_Entrega.GotFocus
        Call ComFocus(Me, txt_CEP_Entrega, "Número do CEP para Entrega.", 1)
    End Sub
    Private Sub txt_CEP_Entrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CEP_Entrega.KeyPress
        ' Every key press is replaced by what Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_CEP_Entrega_LostFocus(sender As Object, e As EventArgs) Handles txt_CEP_Entrega.LostFocus
        Call SemFocus(Me, txt_CEP_Entrega, 1)
    End Sub
    Private Sub txt_CEP_Entrega_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_CEP_Entrega.Validating
        Try
            ' The hyphen is removed before the checks. "12345-678" has 8 digits left and triggers
            ' the Get_CEP lookup, which fills the city, district and street controls. "1234-567"
            ' has 7 digits and gets the invalid message. None of these branches sets e.Cancel, so
            ' focus may leave and the error waits for Gravar's check.
            If Trim(Replace(txt_CEP_Entrega.Text, "-", "")) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Entrega, "Número do CEP é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                Exit Sub
            ElseIf txt_CEP_Entrega.Text = txt_DescCampo Then

            ElseIf Len(Replace(txt_CEP_Entrega.Text, "-", "")) = 8 Then
                CEP = txt_CEP_Entrega.Text
                Call Get_CEP(txt_CEP_Entrega, txt_Cidade_Entrega, lbl_Cidade_Entrega, txt_Bairro_Entrega, txt_Endereco_Entrega, _dsUF, False, True)
            Else
                If Trim(txt_CEP_Entrega.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Entrega, "Número do CEP é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Entrega, "Número do CEP Informado é Inválido.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Cidade_Entrega_GotFocus(sender As Object, e As EventArgs) Handles txt_Cidade_Entrega.GotFocus
        Call ComFocus(Me, txt_Cidade_Entrega, "Código da Cidade do Cliente para Entrega.", 1)
    End Sub
    Private Sub txt_Cidade_Entrega_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cidade_Entrega.KeyDown
        Try
            ' The configured search key in the city box opens the same city search as the button
            ' beside it.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Cidade_Entrega_Click(sender, e)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Cidade_Entrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cidade_Entrega.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Cidade_Entrega_LostFocus(sender As Object, e As EventArgs) Handles txt_Cidade_Entrega.LostFocus
        Call SemFocus(Me, txt_Cidade_Entrega, 1)
    End Sub
    ''' <summary>
    ''' A numeric code is looked up in TBL_ENDERECO_CIDADES. An unknown code sets an error and
    ''' cancels validation, which keeps focus in the box. A known code fills "name/UF" and clears
    ''' the errors on both the city and CEP boxes. A non-numeric code clears the label and both
    ''' errors, leaving Gravar's required-city check to report it.
    ''' </summary>
    Private Sub txt_Cidade_Entrega_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade_Entrega.Validating
        Try
            If txt_Cidade_Entrega.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Cidade_Entrega.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade Entrega."
                System.Windows.Forms.Application.DoEvents()

                Dim RS As New ADODB.Recordset
                Dim Sql As String

                With RS
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3

                    Sql = "SELECT CD_CIDADE, DS_CIDADE, DS_UF FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_CIDADE = " & CLng(Val(Me.txt_Cidade_Entrega.Text))

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Cidade_Entrega, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Cidade_Entrega.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Cidade_Entrega, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CEP_Entrega, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                RS = Nothing
            Else
                Me.lbl_Cidade_Entrega.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Cidade_Entrega, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CEP_Entrega, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cidade_Entrega_Click(sender As Object, e As EventArgs) Handles btn_Cidade_Entrega.Click
        Try
            ' frm_Nome is set to this form's name before the city search form opens.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Endereco_Entrega_GotFocus(sender As Object, e As EventArgs) Handles txt_Endereco_Entrega.GotFocus
        Call ComFocus(Me, txt_Endereco_Entrega, "Endereço para Entrega do Cliente.", 0)
    End Sub
    Private Sub txt_Endereco_Entrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Endereco_Entrega.KeyPress
        ' Every key press in the free-text address boxes is passed through Letras with False.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Endereco_Entrega_LostFocus(sender As Object, e As EventArgs) Handles txt_Endereco_Entrega.LostFocus
        Call SemFocus(Me, txt_Endereco_Entrega, 1)
    End Sub
    Private Sub txt_Numero_Entrega_GotFocus(sender As Object, e As EventArgs) Handles txt_Numero_Entrega.GotFocus
        Call ComFocus(Me, txt_Numero_Entrega, "Número do Endereço para Entrega do Cliente.", 0)
    End Sub
    Private Sub txt_Numero_Entrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Numero_Entrega.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Numero_Entrega_LostFocus(sender As Object, e As EventArgs) Handles txt_Numero_Entrega.LostFocus
        Call SemFocus(Me, txt_Numero_Entrega, 1)
    End Sub
    Private Sub txt_CxPostal_Entrega_GotFocus(sender As Object, e As EventArgs) Handles txt_CxPostal_Entrega.GotFocus
        Call ComFocus(Me, txt_CxPostal_Entrega, "Número para Entrega da Caixa Postal.", 0)
    End Sub
    Private Sub txt_CxPostal_Entrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CxPostal_Entrega.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_CxPostal_Entrega_LostFocus(sender As Object, e As EventArgs) Handles txt_CxPostal_Entrega.LostFocus
        Call SemFocus(Me, txt_CxPostal_Entrega, 1)
    End Sub
    Private Sub txt_Complemento_Entrega_GotFocus(sender As Object, e As EventArgs) Handles txt_Complemento_Entrega.GotFocus
        Call ComFocus(Me, txt_Complemento_Entrega, "Complemento do Endereço para Entrega.", 0)
    End Sub
    Private Sub txt_Complemento_Entrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Complemento_Entrega.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Complemento_Entrega_LostFocus(sender As Object, e As EventArgs) Handles txt_Complemento_Entrega.LostFocus
        Call SemFocus(Me, txt_Complemento_Entrega, 1)
    End Sub
    Private Sub txt_Bairro_Entrega_GotFocus(sender As Object, e As EventArgs) Handles txt_Bairro_Entrega.GotFocus
        Call ComFocus(Me, txt_Bairro_Entrega, "Descrição do Bairro para Entrega.", 0)
    End Sub
    Private Sub txt_Bairro_Entrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Bairro_Entrega.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Bairro_Entrega_LostFocus(sender As Object, e As EventArgs) Handles txt_Bairro_Entrega.LostFocus
        Call SemFocus(Me, txt_Bairro_Entrega, 1)
    End Sub
    Private Sub txt_Letra_Entrega_GotFocus(sender As Object, e As EventArgs) Handles txt_Letra_Entrega.GotFocus
        Call ComFocus(Me, txt_Letra_Entrega, "Letra do Logradouro / Endereço para Entrega.", 0)
    End Sub
    Private Sub txt_Letra_Entrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Letra_Entrega.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Letra_Entrega_LostFocus(sender As Object, e As EventArgs) Handles txt_Letra_Entrega.LostFocus
        Call SemFocus(Me, txt_Letra_Entrega, 1)
    End Sub
    Private Sub txt_NrCNPJ_GotFocus(sender As Object, e As EventArgs) Handles txt_NrCNPJ.GotFocus
        Call ComFocus(Me, txt_NrCNPJ, "Número do CNPJ/CPF.", 0)
    End Sub
    Private Sub txt_NrCNPJ_LostFocus(sender As Object, e As EventArgs) Handles txt_NrCNPJ.LostFocus
        Call SemFocus(Me, txt_NrCNPJ, 1)
    End Sub
    Private Sub txt_NrCNPJ_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_NrCNPJ.Validating
        Try
            ' Dots, slashes and hyphens are stripped before measuring, so text formatted by an
            ' earlier pass validates again to the same result. An empty box has length 0 and gets
            ' the error, which makes this field required for Gravar.
            If txt_NrCNPJ.Text = txt_DescCampo Then Exit Sub

            txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, ".", "")
            txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, "/", "")
            txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, "-", "")

            If Not Len(txt_NrCNPJ.Text) = 14 And Not Len(txt_NrCNPJ.Text) = 11 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Informe um CNPJ ou CPF Válido..", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                ' Eleven digits are checked as a CPF, and when valid "12345678901" becomes
                ' "123.456.789-01". Fourteen digits are checked as a CNPJ, and when valid
                ' "12345678000195" becomes "12.345.678/0001-95". An invalid number stays as bare
                ' digits with its error set.
                If Len(txt_NrCNPJ.Text) = 11 Then
                    If CPF_Valido(txt_NrCNPJ.Text) Then
                        txt_NrCNPJ.Text = Mid(txt_NrCNPJ.Text, 1, 3) & "." & _
                                          Mid(txt_NrCNPJ.Text, 4, 3) & "." & _
                                          Mid(txt_NrCNPJ.Text, 7, 3) & "-" & _
                                          Mid(txt_NrCNPJ.Text, 10, 2)

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número " & txt_NrCNPJ.Text & " é um CPF Informado é Inválido.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                ElseIf Len(txt_NrCNPJ.Text) = 14 Then
                    If Mivorio.Empresarial.Utilitarios.UtilitarioTexto.CnpjValido(txt_NrCNPJ.Text) Then
                        txt_NrCNPJ.Text = Mid(txt_NrCNPJ.Text, 1, 2) & "." & _
                                          Mid(txt_NrCNPJ.Text, 3, 3) & "." & _
                                          Mid(txt_NrCNPJ.Text, 6, 3) & "/" & _
                                          Mid(txt_NrCNPJ.Text, 9, 4) & "-" & _
                                          Mid(txt_NrCNPJ.Text, 13, 2)

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número " & txt_NrCNPJ.Text & " é um CNPJ Informado é Inválido.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
