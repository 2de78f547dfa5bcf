' Maintains the freight tables linked to one entity, whose code and details it reads from
' frm_Clientes, as rows of TBL_ENTIDADES_TABELA_FRETE_VINCULADAS with a per-entity item number.
' Load reads permissions, prepares the ADO recordsets, fills the header and grid, and starts a
' blank new record. Toolbar clicks send the matching shortcut key through SendKeys, so every
' action runs through the KeyDown handler into Novo, Gravar, Alterar, Excluir, Cancelar or
' Relatorio. Saves, reloads and cancels all end in Localizar, which refills the fields and calls
' Controla_Botoes(4) to reset the buttons and write the change history. TbPermissoes is opened
' first and is read by most later steps, so it must stay open while the form is alive.
Imports dalroLor.Funcoes
Imports dalroLor.ConexaoBd
Imports dalroLor.Procedures
Imports dalroLor.Variaveis

Public Class frm_Entidades_Tabela_Frete_Vinculadas
    ''' <summary>
    ''' Holds the one record being shown or edited; after Localizar it stays open on the SEL_ view
    ''' row, and Gravar writes through it when editing an existing record.
    ''' </summary>
    Private TbEntidades_Dependentes As New ADODB.Recordset
    Private TbEntidades As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index of the last double-clicked row; Excluir decrements it after a delete.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Filled by Carrega_Configuracoes_Filial from the branch settings; it stays 0 when no branch
    ''' row is found.
    ''' </summary>
    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    Private Numero_Casas_Decimais_DT_NASCIMENTO As Integer
    ''' <summary>
    ''' Copy of frm_Nome taken at load, before this form overwrites frm_Nome when it opens search
    ''' screens.
    ''' </summary>
    Private frm_Detalhamento As String = ""
    ''' <summary>
    ''' Screen snapshots compared by Controla_Botoes(4) to record change history; a length of one
    ''' element (index 0 only) means no baseline has been taken yet.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    ' ####################################################################
    ' Função para obter as permissões de acesso
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            'Verifica Permissao Acesso Usuarios
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            ' The recordset is client-side (CursorLocation 3), so it can be read after
            ' Abrir_RecordSet returns.
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)
            Sql = Nothing

            'Coloca Somente Leitura na Tela.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function
    ' ####################################################################
    ' Rotina para carregar imagens nos Menus
    Private Sub Carrega_Imagens()
        ' Assigns toolbar icons by fixed index into the shared image list of frm_Principal; an
        ' index past the list's end raises and is reported through Trata_Erros.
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
            btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images(135)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Comando 1 -> Novo
    ' Comando 4 -> Bloqueia
    ' Comando 3 -> Altera
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With all three permissions denied, fields stay locked and no edit button is enabled,
            ' whatever Comando is.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                Select Case Comando
                    Case 1 'Novo Registro
                        If TbPermissoes!X_INCLUIR = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else
                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to one element makes the next
                        ' Controla_Botoes(4) only set a baseline, so saving a new record writes no
                        ' change history.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Tabela_Frete.Enabled = True Then
                            txt_Tabela_Frete.Focus()
                        End If

                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'Alterar o Registro Selecionado
                        ' Without alter permission, case 3 leaves every button and field as it
                        ' was.
                        If TbPermissoes!X_ALTERAR = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes!X_EXCLUIR = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                        End If

                    Case 4 'Bloquear e restaurar os botoes
                        Call Habilita_Campo(2, Me)
                        If TbPermissoes!X_INCLUIR = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes!X_ALTERAR = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        ' Takes the current screen values; when an earlier baseline exists (more
                        ' than one element), the pair is written as history under the record ID.
                        ' Example: load record 7, which sets the baseline; edit and save, and
                        ' Localizar calls this again, which writes the before and after values for
                        ' ID 7 and then makes the new values the baseline.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_TABELA_FRETE_VINCULADAS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If


            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para realizar Relatório
    Private Sub Relatorio()
        ' Prints the report for the header entity; a record that was never saved is saved first,
        ' and printing stops if that save produces no ID.
        Try
            If IsNumeric(lbl_ID.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then
                    Exit Sub
                End If
            Else
                ' A disabled edit button means the record is currently open for editing, so the
                ' user is offered a save before printing.
                If TbPermissoes!X_ALTERAR = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Filters the report on the header entity code held in ed_Entidade, not on the single
            ' record shown.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_CARTEIRA_AUTORIZADAS.CD_ENTIDADE} = " & ed_Entidade.Text

            'Relatorio Padrão
            Call Centra_Relatorio("rel_Entidades_Carteiras_Autorizadas.lay", _
                                           "DADOS CARTEIRAS AUTORIZADAS.", _
                                           "Relatório de Carteiras Autorizadas", _
                                           Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub
    ' ####################################################################
    ' rotina para alterar dados 
    Private Sub Alterar()
        Try
            ' The enabled state of btn_Editar doubles as the permission and mode check, so the
            ' shortcut key does nothing while editing is not allowed.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Tabela_Frete.Enabled = True Then
                txt_Tabela_Frete.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub
    ' ####################################################################
    ' rotina para cancelar alteração de dados 
    Private Sub Cancelar()
        Try


            ' A numeric ID means an existing record: reloading it from the database throws away
            ' the unsaved edits. Otherwise the fields are cleared back to a fresh new record.
            If IsNumeric(lbl_ID.Text) = True Then 'Cancelando Alteração
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()

            Else                                  ' Cancelando Novo Registro
                Call Type_Cast(Me) 'Retirando formatação Currency dos campos
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para apagar Cadastro
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) = True Then
                ' vbDefaultButton2 makes No the default, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão da Carteira : " & txt_Tabela_Frete.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Call Loading_Inicia(False)
                ' Deletes by entity and item number rather than by CD_ID, then Atualiza_Item
                ' closes the gap in the numbering.
                Call Deleta_Dados("TBL_ENTIDADES_TABELA_FRETE_VINCULADAS", "(CD_ENTIDADE = " & ed_Entidade.Text & ") AND (CD_ITEM = " & ed_Item.Text & ")")
                Linha_Atual = Linha_Atual - 1
                Call Atualiza_Item()

            Else
                'Cancelando um novo registro
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            End If

            ' Whichever branch ran, the grid is refreshed and Novo(2) closes the record recordset
            ' and starts a blank record.
            Call Carrega_Totais_Itens()
            Call Novo(2)

            If txt_Tabela_Frete.Enabled = True Then
                txt_Tabela_Frete.Focus()
            End If


            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para Gravar o Cadastro
    Private Sub Gravar(ByVal Comando As Byte)
        ' Saves the record on screen; Comando is not read. New records are inserted with AddNew,
        ' and existing ones are written through the recordset Localizar left open.
        Try

            If btn_Salvar.Enabled = False Then Exit Sub

            'Retira foco do campo atual
            SendKeys.Send("{TAB}")

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Carteira é obrigatório.
            If IsNumeric(txt_Tabela_Frete.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Frete, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbEntidades_Dependentes
                Dim Sql As String

                ' State 0 is a closed recordset. A filter on CD_ID = 0 opens the table with its
                ' columns ready for AddNew, using a dynamic cursor with pessimistic locking (2,
                ' 2).
                If .State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_ENTIDADES_TABELA_FRETE_VINCULADAS WHERE (CD_ID = 0)"
                    .Open(Sql, , 2, 2)
                    Sql = Nothing
                Else
                    ' For a new record the recordset may still be open on a row of the SEL_ view
                    ' from an earlier Localizar, so it is reopened on the table before AddNew.
                    If IsNumeric(lbl_ID.Text) = False Then
                        .Close()
                        Sql = "SELECT * FROM DBO.TBL_ENTIDADES_TABELA_FRETE_VINCULADAS WHERE (CD_ID = 0)"
                        .Open(Sql, , 2, 2)
                        Sql = Nothing
                    End If
                End If

                If IsNumeric(lbl_ID.Text) = False Then
                    ' Only new rows get the creating user and a fresh item number from
                    ' Busca_MaxItem; existing rows keep their CD_USUARIO and CD_ITEM.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ENTIDADES_TABELA_FRETE_VINCULADAS", "CD_ENTIDADE = " & ed_Entidade.Text)
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ENTIDADE").Value = ed_Entidade.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_TABELA_FRETE").Value = txt_Tabela_Frete.Text
                ' The update time is taken from the server through Busca_DataHora_Servidor rather
                ' than from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After Update the new row's CD_ID is read from the recordset; both branches then
            ' reload the record with Localizar so the screen shows the stored values and takes a
            ' new history baseline.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = TbEntidades_Dependentes!CD_ID
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            End If

            Call Carrega_Totais_Itens()

            ' When this setting is on, a successful save sends the New shortcut so the user can
            ' type the next item straight away.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 is an open recordset; a pending AddNew or field edit is cancelled only when
            ' the cursor sits on a row, so a failed save does not leave a half-filled row in the
            ' buffer.
            If TbEntidades_Dependentes.State = 1 AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para localizar o registro pesquisado
    Private Sub Localizar()
        ' Loads the record whose CD_ID is in Codigo_Pesquisado into the fields, then refreshes the
        ' header, grid and buttons.
        Try
            If Codigo_Pesquisado = Nothing Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbEntidades_Dependentes
                ' The recordset is always reopened, so the record is read fresh from the database
                ' even if it is already shown.
                If .State = 1 Then .Close()

                Dim Sql As String
                Sql = "SELECT * FROM DBO.SEL_ENTIDADES_TABELA_FRETE_VINCULADAS WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(Sql, , 2, 2)
                ' Clearing the shared code stops a later call from loading the same record again
                ' by accident; Localizar exits early while it is empty.
                Codigo_Pesquisado = Nothing
                Sql = Nothing

                ' Each field is copied only when it holds a number or date, so a null column
                ' leaves the previous control text in place.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = (.Fields("CD_ID").Value)
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = (.Fields("CD_ITEM").Value)
                If IsNumeric(.Fields("CD_TABELA_FRETE").Value) Then txt_Tabela_Frete.Text = .Fields("CD_TABELA_FRETE").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                'Mostra Informações de Relacionamentos
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If IsDBNull(.Fields("DS_TABELA_FRETE").Value) = False Then lbl_Tabela_Frete.Text = .Fields("DS_TABELA_FRETE").Value

            End With

            ' Stores the focused control's text so txt_Carteira_Validating can skip the database
            ' lookup when the value has not changed.
            If Me.ActiveControl Is Nothing = False Then txt_DescCampo = Me.ActiveControl.Text

            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            ' Case 4 locks the fields and records the history snapshot, so it must come after all
            ' fields are filled.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para cadastrar um novo Registro
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                ' A disabled edit button means a record is being edited or created, so the user is
                ' offered a save before the screen is cleared.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbEntidades_Dependentes.State = 1 Then TbEntidades_Dependentes.Close()
            End If

            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                    vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para carregar o cabeçalho com dados padrões
    Private Sub Carrega_Dados_Cabecalho()
        ' Copies the entity code, name and CNPJ from frm_Clientes; ed_Entidade is the key that
        ' every query on this form filters by, so that form must still hold the entity.
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Entidade.Text = frm_Clientes.lbl_Cod.Text
            lbl_Entidade.Text = frm_Clientes.txt_Entidade.Text
            ed_NrCNPJ.Text = frm_Clientes.txt_NrCNPJ.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                  vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para carregar os itens
    Private Sub Carrega_Totais_Itens()
        ' Reloads the grid for the current entity and then applies field formatting; called after
        ' every load, save and delete.
        Try
            Call Carrega_Grid_Itens()
            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para formatação de campos
    Private Sub Formata_Campos()
        ' Only updates the status bar text.
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para carregar itens
    Private Sub Carrega_Grid_Itens()
        ' Binds the grid to all linked rows of the current entity, ordered by item number, and
        ' then highlights the row of the current item.
        Try

            'Carrega o Grid com os dados
            Dim dsDados As New DataSet
            Dim bsDados As New BindingSource

            Dim Sql As String = "SELECT * FROM DBO.SEL_ENTIDADES_TABELA_FRETE_VINCULADAS WHERE (CD_ENTIDADE = " & ed_Entidade.Text & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(Sql, dsDados, "SEL_ENTIDADES_TABELA_FRETE_VINCULADAS")

            bsDados.DataSource = dsDados
            bsDados.DataMember = dsDados.Tables("SEL_ENTIDADES_TABELA_FRETE_VINCULADAS").TableName
            dgv_Detalhamento.DataSource = bsDados

            If dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()

                ' ed_Item is treated as a 1-based row position and is converted to a number for
                ' the comparison. Example: with 3 rows, item 2 selects row index 1, while item 5
                ' is past the end and selects the last row, index 2.
                If IsNumeric(ed_Item.Text) Then
                    If ed_Item.Text > dgv_Detalhamento.RowCount Then
                        dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                    Else
                        dgv_Detalhamento.Rows(ed_Item.Text - 1).Selected = True
                    End If
                End If
            End If

            Call Loading_Fim(False)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para atualizar os itens
    Private Sub Atualiza_Item()
        ' Renumbers the entity's items as 1, 2, 3 and so on in their current order. Example: after
        ' item 3 of 1, 2, 3, 4 is deleted, rows 1, 2, 4 remain; the first two UPDATEs leave 1 and
        ' 2 unchanged and the third turns 4 into 3.
        Try
            Dim TbRecordSet As New ADODB.Recordset
            Dim Sql As String

            'Abrindo Registros para Atualizar
            With TbRecordSet
                .ActiveConnection = CnBanco
                .CursorLocation = 3

                Sql = "SELECT * FROM DBO.TBL_ENTIDADES_TABELA_FRETE_VINCULADAS WHERE (CD_ENTIDADE = " & ed_Entidade.Text & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbRecordSet, Sql)
                Sql = Nothing

                ' RecordCount is known because the cursor is client-side; an entity with no rows
                ' skips the loop.
                If .RecordCount > 0 Then
                    Dim Seq As Integer = 1

                    .MoveFirst()

                    While Not .EOF
                        ' Each UPDATE matches the old CD_ITEM value read before the loop started,
                        ' since the client-side recordset is not refreshed by these statements.
                        CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES_TABELA_FRETE_VINCULADAS SET CD_ITEM = " & Seq & " WHERE (CD_ENTIDADE = " & ed_Entidade.Text & ") AND (CD_ITEM = " & !CD_ITEM.Value & ")")
                        Seq = Seq + 1
                        .MoveNext()
                    End While

                End If

                .Close()
                TbRecordSet = Nothing
            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para alinhamento do header do grid
    Private Sub Alinha_Header()
        ' Centres the header of the first grid column and turns off automatic column creation, so
        ' the bound data fills only the columns defined on the grid.
        Try
            'Centraliza o Header do item
            dgv_Detalhamento.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para retornar as configuracoes da Filial
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim TbRecordSet As New ADODB.Recordset
            Dim Sql As String

            'Carrega o Numero de Casas Decimais Tabela Parâmetros
            With TbRecordSet
                .ActiveConnection = CnBanco
                .CursorLocation = 3

                ' Reads the unit-value decimal setting for the current company and branch from the
                ' global codes.
                Sql = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO " & _
                      "FROM DBO.TBL_EMPRESAS_FILIAIS " & _
                      "WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbRecordSet, Sql)
                Sql = Nothing

                'Determina o Número de casas decimais que será utilizado
                If .RecordCount > 0 Then
                    ' A null or non-numeric setting falls back to 2 decimals.
                    If IsNumeric(!NR_CASAS_DECIMAIS_VALOR_UNITARIO.Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = !NR_CASAS_DECIMAIS_VALOR_UNITARIO.Value
                    Else
                        Numero_Casas_Decimais_Vl_Unitario = 2
                    End If
                End If

                .Close()
                TbRecordSet = Nothing
            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para fechar o formulário
    Private Sub frm_Entidades_Tabela_Frete_Vinculadas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closes each recordset still open (State 1) before releasing it, then hands the form to
        ' Libera_Form.
        Try
            'Fechando o Recordset com segurança
            If TbEntidades_Dependentes.State = 1 Then TbEntidades_Dependentes.Close()
            TbEntidades_Dependentes = Nothing

            If TbEntidades.State = 1 Then TbEntidades.Close()
            TbEntidades = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para tratar o botao Pressionado
    Private Sub frm_Entidades_Tabela_Frete_Vinculadas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each shortcut runs only without Shift. The toolbar buttons send these same keys, so
            ' clicks and keys follow one path.
            If e.KeyCode = Cd_Novo And e.Shift = False Then 'Tecla de Atalho Novo
                e.Handled = False
                Call Novo(0)

                If txt_Tabela_Frete.Enabled = True Then
                    txt_Tabela_Frete.Focus()
                End If

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then 'Tecla de Atalho Salvar
                e.Handled = False
                Gravar(0)

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then 'Tecla de Atalho Imprimir
                e.Handled = False
                Call Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then 'Tecla de Atalho Editar
                e.Handled = False
                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then 'Tecla de Atalho Excluir
                e.Handled = False
                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then 'Tecla de Atalho Cancelar
                e.Handled = False
                'Tratamento para somente após o cancelar, posicionar o foco no 1º campo da Tela.
                If txt_Tabela_Frete.Enabled = True Then
                    txt_Tabela_Frete.Focus()
                End If

                Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then 'Tecla de Atalho Informativo
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_ENTIDADES_TABELA_FRETE_VINCULADAS", "SEL_ENTIDADES_TABELA_FRETE_VINCULADAS")


            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then 'Tecla de Atalho Sair
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para tratar o botao Pressionado
    Private Sub frm_Entidades_Tabela_Frete_Vinculadas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Função para code antes de aparecer o formuário
    Private Sub frm_Entidades_Tabela_Frete_Vinculadas_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' When opened from a registration screen with a code to show, the record is loaded and the
        ' form keeps its size; otherwise it is maximized.
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Função para carregar dados do formuário
    Private Sub frm_Entidades_Tabela_Frete_Vinculadas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Permissions are read first because Controla_Botoes and several handlers read
            ' TbPermissoes fields, and it must hold a row before Novo(0) at the end.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            ' frm_Nome is captured before Carrega_* calls run and before later actions change it.
            frm_Detalhamento = frm_Nome

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Filial()

            Call Cria_TxtFoco(Me)

            ' Both recordsets get the shared connection and a client-side cursor before any Open
            ' or Abrir_RecordSet call.
            With TbEntidades_Dependentes
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            'Preparando Recordsets para utilização
            With TbEntidades
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Call Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Função para code antes de sair->Fechando o formulário
    Private Sub frm_Entidades_Tabela_Frete_Vinculadas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            ' Only users who may alter are prompted; a disabled edit button means there are
            ' unsaved changes.
            If TbPermissoes!X_Alterar = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbOKCancel + vbAbortRetryIgnore + vbDefaultButton3, My.Application.Info.Title)

                        Case MsgBoxResult.Yes
                            Call Gravar(0)

                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            'Identificação do método de fechamento do formulário
                            If e.CloseReason = CloseReason.MdiFormClosing Then 'Fechamento via Menu
                                Me.Dispose()

                            End If

                        ' Cancel keeps the form open and skips the ErrorProvider check below.
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                    End Select
                End If

                ' Closing is blocked while any field on the form still shows an ErrorProvider
                ' error.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para tratar Click no Botão
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        ' Sends the New shortcut key so the KeyDown handler does the work; the other toolbar
        ' buttons below use the same pattern with their own keys.
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para tratar Click no Botão
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para tratar Click no Botão
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para tratar Click no Botão
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para tratar Click no Botão
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para tratar Click no Botão
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para tratar Click no Botão
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para tratar Click no Botão
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Rotina para tratar Click no Botão
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Função para percorrer Grid de Selecao
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' Takes the clicked row's CD_ID as the code to load and remembers its index before the
            ' record is shown.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub 'Se o Grid estiver vazio sai da rotina

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    ' ####################################################################
    ' Rotina para acompanhar as alterações de registros nas tabelas
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History opens only for a saved record; frm_Nome carries this form's name into the opened
        ' log search.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    ' ####################################################################
    ' Trata Gotfocus txt_Carteira
    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Tabela_Frete.GotFocus
        ' The focus and lost-focus helpers receive the field and its help text.
        Call ComFocus(Me, txt_Tabela_Frete, "Código da Carteira.")
    End Sub
    ' ####################################################################
    ' Trata lostfocus txt_Carteira
    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Tabela_Frete.LostFocus
        Call SemFocus(Me, txt_Tabela_Frete)
    End Sub
    ' ####################################################################
    ' Trata Keydown txt_Carteira
    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Tabela_Frete.KeyDown
        Try
            ' The search key opens the same lookup as the search button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                    vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Trata keypress txt_Carteira
    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Tabela_Frete.KeyPress
        ' Each typed character is replaced by the code that Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ' ####################################################################
    ' Rotina para trava a Tab
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tabela_Frete.Validating
        Try
            'Rotina de Validação
            If txt_Tabela_Frete.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Frete, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Tabela_Frete.Text = ""

            ElseIf txt_Tabela_Frete.Text = txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Tabela_Frete.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                    Application.DoEvents()

                    ' Busca dados da Tabela de Frete
                    Dim TbPesquisaCNPJ As New ADODB.Recordset
                    With TbPesquisaCNPJ
                        .ActiveConnection = CnBanco
                        .CursorLocation = 3
                    End With

                    ' Looks up the typed code in SEL_TABELA_FRETE by CD_FRETE to get its
                    ' description.
                    Dim Sql As String = "SELECT DS_TABELA_FRETE FROM DBO.SEL_TABELA_FRETE WHERE CD_FRETE = " & txt_Tabela_Frete.Text & " "

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPesquisaCNPJ, Sql)
                    Sql = Nothing

                    ' An unknown code sets e.Cancel, which keeps focus in the field until it is
                    ' corrected.
                    If TbPesquisaCNPJ.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Frete, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else
                        lbl_Tabela_Frete.Text = TbPesquisaCNPJ!DS_TABELA_FRETE
                        ' An empty message removes the error left by an earlier failed check.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Frete, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    TbPesquisaCNPJ.Close()
                    TbPesquisaCNPJ = Nothing
                Else
                    ' A non-numeric value sets the error without cancelling, so focus can still
                    ' move away.
                    lbl_Tabela_Frete.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Frete, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ' ####################################################################
    ' Trata btn_Carteira
    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            ' frm_Nome tells the opened search which form called it.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Entidades_Tabela_Frete_Vinculadas", False, False)


        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes every linked row shown in the grid by CD_ID after one confirmation and only with
    ''' delete permission; since all rows go, no renumbering is needed.
    ''' </summary>
    Private Sub btn_Excluir_Multiplo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir_Multiplo.Click
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            If TbPermissoes!X_EXCLUIR = False Then Exit Sub

            'Pergunta se tem certeza de apagar todos
            If MsgBox("Confirma Exclusão de Todas as Tabelas de Frete Vinculadas?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            'Obtendo Itens a serem excluidos
            Dim Seq As Integer

            ' Row values are read from the grid bound before the loop, so the deletes do not
            ' change what the loop reads.
            For Seq = 0 To dgv_Detalhamento.RowCount - 1
                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()


                Call Deleta_Dados("TBL_ENTIDADES_TABELA_FRETE_VINCULADAS", "(CD_ID = " & dgv_Detalhamento.Rows(Seq).Cells("CD_ID").Value & ")")

            Next

            MsgBox("EXCLUSÃO DOS DADOS EFETUADA COM SUCESSO!", vbInformation, My.Application.Info.Title)

            ' The grid is reloaded, now empty, and the screen returns to a blank new record.
            Call Carrega_Totais_Itens()
            Call Novo(2)

            If txt_Tabela_Frete.Enabled = True Then
                txt_Tabela_Frete.Focus()
            End If


            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & _
                   vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
End Class
