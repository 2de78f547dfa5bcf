' Maintains the list of materials authorized for one entity, whose code, name and CNPJ are read
' from the open client form. Load reads the user's permission row, connects the recordsets, fills
' the header and the item grid, then enters new-record mode. Toolbar buttons only send keystrokes,
' and the form's KeyDown handler turns them into Novo, Gravar, Alterar, Excluir or Cancelar.
' Records are loaded through the shared Codigo_Pesquisado value, which Localizar clears after use,
' so callers must set it just before each call. Controla_Botoes(4) runs after every load and
' compares screen snapshots to write the change history.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports ADODB

Public Class frm_Entidades_Produtos_Autorizados

    ''' <summary>
    ''' Holds the one record being edited. Localizar opens it on the SEL_ view, and Gravar opens it
    ''' on the base table when it is closed. Novo(2) and FormClosed close it.
    ''' </summary>
    Dim TbServicos_Autorizados As New Recordset
    ''' <summary>
    ''' Gets its connection and client cursor in Load and is closed and released in FormClosed.
    ''' </summary>
    Dim TbEntidades As New Recordset
    ''' <summary>
    ''' Permission row for this form and the current user, filled in Load. Its X_INCLUIR, X_ALTERAR
    ''' and X_EXCLUIR flags drive Controla_Botoes and the save prompt in FormClosing.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    ''' <summary>
    ''' Grid row index to highlight again after the grid is rebound. It is set by a double-click and
    ''' moved up one row after a deletion.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Decimal places for unit values, read from the branch settings in
    ''' Carrega_Configuracoes_Filial.
    ''' </summary>
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    Dim Numero_Casas_Decimais_DT_NASCIMENTO As Integer
    ''' <summary>
    ''' Screen snapshots used for change history. Anterior holds the values from the previous load
    ''' and Atual the values after the current one. A length of 1, the ReDim(0) state, means there
    ''' is no previous snapshot.
    ''' </summary>
    Dim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String

#Region "Sub e Functions"

    ''' <summary>
    ''' Reads this form's permission row for the current user into TbPermissoes through a
    ''' client-side cursor and marks the caption as read-only when the user has no write flag.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim Ssql As String

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The filter on both DS_NOMEFORM = Name and CD_CODUSUARIO ties the row to this form
            ' and this user only.
            Ssql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & "WHERE (DS_NOMEFORM = " & "'" & Name & "')" & " AND " & "(CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Ssql)

            Ssql = String.Empty

            ' The suffix is added only when all three flags are False. A single True flag leaves
            ' the caption unchanged.
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                Text &= " - SOMENTE LEITURA"
            End If

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Function
    ''' <summary>
    ''' Takes the button images by position from the main form's shared image list, so reordering
    ''' that list changes which image each button shows.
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

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Sets field and button states for a mode: 1 for a new record, 3 for editing, 4 after a record
    ''' is loaded. Any other value changes nothing but the status text. A user with all three
    ''' permission flags False gets mode 2 fields and disabled Novo, Salvar, Editar and Excluir
    ''' whatever the Comando.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando
                    Case 1 'Novo

                        If TbPermissoes("X_INCLUIR").Value = True Then
                            ' Habilita_Campo mode 1 is used wherever saving is allowed and mode 2
                            ' wherever it isn't.
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' In new mode Excluir is enabled so the unsaved entry can be abandoned
                            ' through Excluir's "Cancelar Cadastro?" branch.
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to one element makes the next
                        ' Controla_Botoes(4), run by Gravar's Localizar after an insert, see
                        ' Anterior.Length = 1 and skip history. The first load of a new record is
                        ' therefore not logged as a change.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Produto.Enabled = True Then
                            txt_Produto.Focus()
                        End If

                        Call Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                    ' Without X_ALTERAR nothing changes here, so the buttons keep the state from
                    ' the last load.
                    Case 3 'Editando

                        If TbPermissoes("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    ' After a load, fields return to mode 2, and Salvar, Excluir and Cancelar are
                    ' off. Novo and Editar follow the permission flags.
                    Case 4 'Depois de Localizar

                        Call Habilita_Campo(2, Me)

                        If TbPermissoes("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Example: a record is loaded, edited and saved. Gravar's Localizar
                        ' arrives here, Carrega_Vetor_Dados_Tela builds a new Atual, and Anterior
                        ' from the earlier load has more than one element. Both arrays go to
                        ' Grava_Vetor_Dados_Tela under lbl_ID before Anterior is replaced.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_PRODUTOS_AUTORIZADOS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' Arrays are reference types, so Anterior now points at the same array as
                        ' Atual until the next Carrega_Vetor_Dados_Tela call gives Atual a new
                        ' one.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            st_Status.Text = "Pronto."

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub Relatorio()

    End Sub
    ''' <summary>
    ''' The same enabled-state check as the button means the keyboard shortcut obeys both
    ''' permissions and the current mode.
    ''' </summary>
    Private Sub Alterar()

        Try

            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Call Controla_Botoes(3)

            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' A saved record, shown by a numeric ID, is reloaded from the database, which drops any edits
    ''' on screen. An unsaved entry is reset and the form returns to new mode.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_ID.Text) Then
                ' Localizar exits at once when Codigo_Pesquisado is 0, so the ID must be set
                ' first.
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)

                Call Controla_Botoes(1)
            End If

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Deletes the saved record after confirmation and renumbers the entity's items, or abandons an
    ''' unsaved entry. Both paths reload the grid and call Novo(2), which also closes the edit
    ''' recordset so the next save starts from an empty one.
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then 'Excluindo um Produtos Autorizados

                If MsgBox("Confirma Exclusão do Dependente : " & txt_Produto.Text & "?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)

                ' The row is located by entity plus item number rather than by CD_ID, which relies
                ' on item numbers being unique within an entity. Atualiza_Item keeps them numbered
                ' 1 to n.
                Call Deleta_Dados("TBL_ENTIDADES_PRODUTOS_AUTORIZADOS", "(CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")

                ' Example: deleting grid row 3 makes Linha_Atual 2, so the row above is
                ' highlighted after reload. When Linha_Atual becomes 0 or -1, Carrega_Grid_Itens
                ' reselects nothing.
                Linha_Atual -= 1

                ' Renumbering runs before the grid reload below, so the grid shows the new item
                ' numbers.
                Call Atualiza_Item()

            Else

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

            End If

            Call Carrega_Totais_Itens()

            Call Novo(2)

            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Validates the fields, rejects a material already configured for the entity on inserts,
    ''' writes the row through TbServicos_Autorizados, then reloads it by ID. The reload refreshes
    ''' the screen, the grid and the history snapshot.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' The queued TAB is processed by the DoEvents below. That moves focus off the current
            ' field so its Validating handler sets or clears the error provider before the checks
            ' read it.
            SendKeys.Send("{TAB}")

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' An empty or non-numeric product code puts an error on the field, which the check
            ' below then finds.
            If IsNumeric(txt_Produto.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' An error left on any control of this form, including one from
            ' txt_Produto_Validating, stops the save before anything is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The duplicate check runs only for new records. A non-empty result from
            ' Busca_Campo_Tabela means this entity already has a row for the same CD_MATERIAL.
            If IsNumeric(lbl_ID.Text) = False Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Serviço já está Configurado."
                Application.DoEvents()

                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_MATERIAL", "TBL_ENTIDADES_PRODUTOS_AUTORIZADOS", "CD_ENTIDADE = " & Val(ed_Entidade.Text) & " AND CD_MATERIAL = " & Val(txt_Produto.Text), "", "") <> "" Then
                    MsgBox("Serviço já Configurado para a Entidade Atual!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Ssql As String

            With TbServicos_Autorizados

                ' When the recordset is closed, the filter CD_ID = 0 gives an empty, updatable set
                ' for AddNew. When it is open, AddNew or the field updates apply to the recordset
                ' as Localizar left it.
                If .State = ObjectStateEnum.adStateClosed Then

                    Ssql = "SELECT * FROM DBO.TBL_ENTIDADES_PRODUTOS_AUTORIZADOS WHERE (CD_ID = 0)"
                    .Open(Ssql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                    Ssql = String.Empty

                End If

                ' A new row records its creating user and takes the next item number within the
                ' entity. The number is shown in ed_Item so the field assignments below write it.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                    'Codigo Físico
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ENTIDADES_PRODUTOS_AUTORIZADOS", "CD_ENTIDADE = " & Val(ed_Entidade.Text))
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_ENTIDADE").Value = ed_Entidade.Text
                .Fields("CD_ITEM").Value = ed_Item.Text

                .Fields("CD_MATERIAL").Value = txt_Produto.Text

                ' The timestamp comes from the database server through Busca_DataHora_Servidor,
                ' not from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Both branches reload the record by ID. For an insert, the ID is read with
            ' Busca_Identity straight after Update, before any other insert on the table could
            ' change it.
            If Not IsNumeric(lbl_ID.Text) Then 'Se Novo Cadastro, pega o ID gerado.
                'Pega o Ultimo Id Gerado
                lbl_ID.Text = Busca_Identity("TBL_ENTIDADES_PRODUTOS_AUTORIZADOS")

                Codigo_Pesquisado = lbl_ID.Text

                Call Localizar()

            Else 'Se estiver alterando, simula uma nova pesquisa

                Codigo_Pesquisado = lbl_ID.Text

                Call Localizar()

            End If

            Call Carrega_Totais_Itens()

            ' When X_Novo_Registro_Item is set, the Novo key is sent so another entry starts
            ' straight after saving.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch Excecao As Exception

            ' Pending changes are discarded only when the recordset is open (state 1) and on a
            ' row. Otherwise the failed edit would still be pending on the next save.
            If TbServicos_Autorizados.State = 1 AndAlso Not TbServicos_Autorizados.BOF AndAlso Not TbServicos_Autorizados.EOF Then TbServicos_Autorizados.CancelUpdate()

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Loads the record named by Codigo_Pesquisado from the SEL_ view. Each field is copied only
    ''' when its value is numeric, a date or not DBNull. The header, the grid and the button states
    ''' are then refreshed in that order.
    ''' </summary>
    Private Sub Localizar()

        Try

            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Ssql As String

            With TbServicos_Autorizados

                ' State 1 is adStateOpen. Closing first lets the same recordset object be reopened
                ' with the new query.
                If .State = 1 Then
                    .Close()
                End If

                Ssql = "SELECT * FROM DBO.SEL_ENTIDADES_PRODUTOS_AUTORIZADOS WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(Ssql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                ' The shared ID is cleared once the query is open, so a later call without a new
                ' ID returns immediately.
                Codigo_Pesquisado = 0

                Ssql = String.Empty

                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = .Fields("CD_ITEM").Value
                End If

                If IsNumeric(.Fields("CD_MATERIAL").Value) Then
                    txt_Produto.Text = .Fields("CD_MATERIAL").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

                If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then
                    lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                End If

            End With

            ' txt_DescCampo keeps the focused control's text. txt_Produto_Validating compares
            ' against it to skip the lookup when the value hasn't changed since the load.
            If Not Me.ActiveControl Is Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Controla_Botoes(4) comes last because it snapshots the screen, which must already
            ' hold every loaded field.
            Call Carrega_Dados_Cabecalho()

            Call Carrega_Totais_Itens()

            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Comando 0 comes from the Novo key or button: it respects btn_Novo and offers to save unsaved
    ''' input first. Comando 2 comes after a deletion and closes the edit recordset. Every value
    ''' then clears the fields and enters new mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then 'Tratamento para Controle dos Botões Salvar X Novo

                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                ' Editar is disabled only in new or edit mode, where Controla_Botoes 1 and 3 turn
                ' it off, so there may be input to save.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If

            End If

            If Comando = 2 Then 'Botão Cancelar
                If TbServicos_Autorizados.State = 1 Then
                    TbServicos_Autorizados.Close()
                End If
            End If

            Call Type_Cast(Me)

            Call Formata_Campos()

            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Reads the entity code, name and CNPJ from frm_Clientes's controls, so that form must hold
    ''' the entity. ed_Entidade then drives every entity filter on this form.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Entidade.Text = frm_Clientes.lbl_Cod.Text
            lbl_Entidade.Text = frm_Clientes.txt_Entidade.Text
            ed_NrCNPJ.Text = frm_Clientes.txt_NrCNPJ.Text

            st_Status.Text = "Pronto."

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Rebinds the grid and then formats the fields. Load, Localizar, Excluir and Gravar all use
    ''' it.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()

        Try

            Call Carrega_Grid_Itens()

            Call Formata_Campos()

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Sets the status text only; no field is changed.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Each call builds a new DataSet and BindingSource for the entity's rows. Ordering by CD_ITEM
    ''' keeps grid row positions in item order, which Linha_Atual depends on.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            Dim Vetor_Binding As New DataSet
            Dim Bind_PesqServicos As New BindingSource

            Dim Ssql As String

            Ssql = "SELECT * FROM DBO.SEL_ENTIDADES_PRODUTOS_AUTORIZADOS WHERE (CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(Ssql, Vetor_Binding, "SEL_ENTIDADES_PRODUTOS_AUTORIZADOS", 0)

            Bind_PesqServicos.DataSource = Vetor_Binding
            Bind_PesqServicos.DataMember = Vetor_Binding.Tables("SEL_ENTIDADES_PRODUTOS_AUTORIZADOS").TableName

            dgv_Detalhamento.DataSource = Bind_PesqServicos

            ' Row 0 is deselected explicitly so only the remembered row stays highlighted.
            If Linha_Atual > 0 Then
                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If

            Call Loading_Fim(False)

            Ssql = String.Empty

            st_Status.Text = "Pronto."

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Renumbers the entity's items to 1..n in their current order. Rows are read in ascending
    ''' CD_ITEM, and the new number X never exceeds the old one, so no UPDATE reaches a row not yet
    ''' visited. Example: after deleting item 3, items 1, 2, 4 become 1, 2, 3.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try

            Dim TbAux As New Recordset

            Dim Ssql As String

            With TbAux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Ssql = "SELECT * FROM DBO.TBL_ENTIDADES_PRODUTOS_AUTORIZADOS WHERE (CD_ENTIDADE = " & Val(Me.ed_Entidade.Text) & ") ORDER BY CD_ITEM"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, Ssql)

            Ssql = String.Empty

            If TbAux.RecordCount > 0 Then

                Dim X As Integer = 1

                TbAux.MoveFirst()

                Do While Not TbAux.EOF

                    ' Each row is updated through the connection. The client-side TbAux keeps the
                    ' numbers it originally read, so the loop is not affected by its own updates.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES_PRODUTOS_AUTORIZADOS SET CD_ITEM = " & X & " WHERE (CD_ENTIDADE = " & Val(Me.ed_Entidade.Text) & ") AND (CD_ITEM = " & TbAux.Fields("CD_ITEM").Value & ")")

                    X += 1

                    TbAux.MoveNext()

                Loop

            End If

            TbAux.Close()
            TbAux = Nothing

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Centers the first column's header and stops automatic column generation, so binding the
    ''' DataSet adds no columns beyond the grid's existing ones. Load runs it before the first grid
    ''' load.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub Carrega_Configuracoes_Filial()

        Try

            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim TbAux As New Recordset

            Dim Ssql As String

            With TbAux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Ssql = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, Ssql)

            Ssql = String.Empty

            ' With no branch row the value stays at the Integer default of 0. A row with a
            ' non-numeric value falls back to 2.
            If TbAux.RecordCount > 0 Then
                If IsNumeric(TbAux("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                    Numero_Casas_Decimais_Vl_Unitario = TbAux("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                Else
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If
            End If

            TbAux.Close()
            TbAux = Nothing

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Evento Form"

    ''' <summary>
    ''' Closes whichever recordsets are still open and drops the references before Libera_Form
    ''' releases the form.
    ''' </summary>
    Private Sub frm_Entidades_Produtos_Autorizados_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbServicos_Autorizados.State = 1 Then
                TbServicos_Autorizados.Close()
            End If
            TbServicos_Autorizados = Nothing

            If TbEntidades.State = 1 Then
                TbEntidades.Close()
            End If
            TbEntidades = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Central dispatcher for the toolbar, since every button click arrives here as a keystroke.
    ''' Only unshifted presses match (e.Shift = 0), and each match exits so one key runs one action.
    ''' </summary>
    Private Sub frm_Entidades_Produtos_Autorizados_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Produto.Enabled = True Then
                    txt_Produto.Focus()
                End If
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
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
                If txt_Produto.Enabled = True Then
                    txt_Produto.Focus()
                End If
                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_ENTIDADES_PRODUTOS_AUTORIZADOS", "SEL_ENTIDADES_PRODUTOS_AUTORIZADOS")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Passes every key press to Enter_Tab.
    ''' </summary>
    Private Sub frm_Entidades_Produtos_Autorizados_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            Call Enter_Tab(Me, e)

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' When opened from a caller marked CHAMOU_CADASTRO with a pending ID, the form loads that
    ''' record and exits before the maximize line, keeping its current window state.
    ''' </summary>
    Private Sub frm_Entidades_Produtos_Autorizados_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        Try

            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If

            End Select

            Me.WindowState = FormWindowState.Maximized

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Order matters here. Permissions load first because Novo's Controla_Botoes reads
    ''' TbPermissoes. Both recordsets get a connection before any open. Alinha_Header runs before
    ''' the first grid bind. The header runs before the grid, which filters on ed_Entidade.
    ''' </summary>
    Private Sub frm_Entidades_Produtos_Autorizados_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()    'Imagens Barra de Menus

            Call Carrega_Configuracoes_Formulario(Me)

            Call Carrega_Configuracoes_Filial()

            Call Cria_TxtFoco(Me)

            With TbServicos_Autorizados
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbEntidades
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Alinha_Header()

            Call Carrega_Dados_Cabecalho()

            Call Carrega_Totais_Itens()

            Call Novo(0)

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Only users with X_Alterar are prompted, and only in new or edit mode. Cancel keeps the form
    ''' open, Yes saves, and No clears errors and disposes the form when the MDI parent is closing.
    ''' Closing is then cancelled while any error remains, so a save that fails validation keeps the
    ''' form open.
    ''' </summary>
    Private Sub frm_Entidades_Produtos_Autorizados_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            If TbPermissoes("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Call Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Botoes Menus"

    ''' <summary>
    ''' Sends the key mapped to Novo so KeyDown does the work; the other toolbar handlers follow the
    ''' same pattern, keeping mouse and keyboard behavior identical.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Remembers the clicked row's CD_ID and index, so Localizar loads that record and the grid
    ''' highlights the same row after rebinding.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try

            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Opens the change log search form only for a saved record, setting frm_Nome to this form's
    ''' name first.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

#End Region

#Region "Aparencia Campos"

    ''' <summary>
    ''' Passes the field's help text to ComFocus when focus arrives; LostFocus below calls SemFocus.
    ''' </summary>
    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus

        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)

    End Sub
    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus

        Call SemFocus(Me, txt_Produto, 1)

    End Sub

#End Region

#Region "KeyDown"

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown

        Try

            ' The Cd_Campo_Pesq key opens the same material search as the button next to the
            ' field.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Produto_Click(sender, e)
            End If

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Produto.KeyPress

        ' Each typed character is replaced by the result of Letras before the box receives it.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

#End Region

#Region "Validating"

    ''' <summary>
    ''' Looks up a numeric code in TBL_MATERIAIS among rows with X_SERVICO = 0. If no row matches,
    ''' it sets an error and cancels, which keeps focus on the field. A match shows the description
    ''' and clears the error. A non-numeric value clears both and leaves the required-field check to
    ''' Gravar.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating

        Try

            ' Unchanged text, compared with the value captured by Localizar, skips the database
            ' round trip.
            If txt_Produto.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Produto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                Application.DoEvents()

                Dim TbAux As New Recordset

                Dim Ssql As String

                With TbAux
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Ssql = "SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE X_SERVICO = 0 AND CD_MATERIAL = " & Val(txt_Produto.Text)
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, Ssql)

                Ssql = String.Empty

                If TbAux.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Produto.Text = TbAux("DS_MATERIAL").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If

                TbAux.Close()
                TbAux = Nothing

            Else
                lbl_Produto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "btn_"

    ''' <summary>
    ''' Sets frm_Nome to this form's name and opens the material search form for the product field.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As System.Object, e As System.EventArgs) Handles btn_Produto.Click

        Try

            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
