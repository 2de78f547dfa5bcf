' Windows form for keeping a branch's per-state registration rows, each a state code plus an IE
' number under an item number, listed in a grid. Menu buttons send the key bound to each action,
' and the KeyDown handler turns that key into a call to Novo, Gravar, Alterar, Excluir, Cancelar
' or Relatorio. Localizar loads one row into the fields and Gravar writes the fields back through
' one shared ADODB recordset. Controla_Botoes sets the buttons from the permission recordset
' filled at Load and keeps the before and after screen snapshots used for the change log. Load
' must run first, since every later step reads TbPermissoes and the recordset connections set
' there.
Imports System.Windows.Forms
Imports ADODB

Public Class frm_Filial_Substituto_Tributario
    ''' <summary>
    ''' Working recordset for the row on screen: Localizar leaves it open on the found row so
    ''' Gravar's Update writes to that row, and Novo(2) closes it so the next Gravar opens a fresh
    ''' set and appends.
    ''' </summary>
    Dim TbMateriais_FornecedorItens As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Only given a connection at Load and closed at FormClosed; no other member here opens it.
    ''' </summary>
    Dim TbMateriais_Fornecedor_Total As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Permission flags X_INCLUIR, X_ALTERAR and X_EXCLUIR for this form and user, read by
    ''' Controla_Botoes, Relatorio and FormClosing.
    ''' </summary>
    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset

    ''' <summary>
    ''' Grid row index of the last row opened by double click, used to reselect that row after the
    ''' grid reloads and lowered by one after a delete.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Screen snapshot taken on each Controla_Botoes(4); a length of 1 means no snapshot has been
    ''' taken yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot from the previous Controla_Botoes(4), compared with the current one to write the
    ''' change log.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens the permission view filtered by this form's Name and the current user, then adds " -
    ''' SOMENTE LEITURA" to the caption when insert, delete and edit are all False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Sql_Pesq As String

            ' Form name and user code are joined straight into the SQL text, so the filter matches
            ' on the form's Name property.
            Sql_Pesq = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Sql_Pesq)
            Sql_Pesq = String.Empty

            If (TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Text = Text + " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Takes each button image from frm_Principal.img_Menus by position, so changing the order of
    ''' that shared list changes these icons.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets fields and buttons for a mode: 1 is a new blank record, 3 is editing the loaded record,
    ''' 4 is viewing after a search or save. A user with none of the three permissions gets every
    ''' mode as read only, and the Comando value is then ignored.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If (TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' New record: saving and the delete button (used here to abandon the new
                    ' entry) follow the insert permission.
                    Case 1

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If

                        'Limpa os Vetores de Gravação de Log.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True

                        If txt_Estado.Enabled = True Then
                            txt_Estado.Focus()
                        End If

                        ' The item number for the new row comes from Busca_MaxItem over CD_ITEM,
                        ' limited to the branch open in frm_Filial.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_EMPRESAS_FILIAIS_SUBSTITUTO_TRIBUTARIO", "CD_FILIAL = " & Val(frm_Filial.txt_Codigo.Text))

                        frm_Principal.ErrorProvider.Clear()

                    ' Edit mode: without X_ALTERAR nothing changes and the screen stays as it was.
                    Case 3

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If

                            Me.btn_Cancelar.Enabled = True

                        End If

                    ' View mode: New and Edit follow their permissions, while Save, Delete and
                    ' Cancel are off until a mode is entered again.
                    Case 4
                        Habilita_Campo(2, Me)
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

                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' The log compares what the screen showed at the last view with what it
                        ' shows now, so a save followed by Localizar logs the edit.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Length 1 means no earlier snapshot. Example: Novo resets both arrays,
                        ' the first view stores a baseline without logging, and the next view
                        ' after a save passes both arrays to Grava_Vetor_Dados_Tela.
                        If (Vetor_Dados_Anterior.Length) > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_EMPRESAS_FILIAIS_SUBSTITUTO_TRIBUTARIO", Me.lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Print: a record that has never been saved is saved first, and printing stops when it still
    ''' has no numeric ID afterwards.
    ''' </summary>
    Private Sub Relatorio()
        Try

            If Not IsNumeric(lbl_ID.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                ' Edit is disabled only while a record is being entered or edited, so the save
                ' prompt appears only for unsaved changes.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Ds_Formula_Relatorio is set before Centra_Relatorio, which takes no filter argument
            ' of its own here; the filter uses the branch code from ed_Filial.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_FILIAL} = " & Val(ed_Filial.Text)
            Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode only when the Edit button is enabled, so the keyboard shortcut obeys the
    ''' same rules as the button.
    ''' </summary>
    Private Sub Alterar()
        Try

            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Controla_Botoes(3)

            If txt_Estado.Enabled Then
                txt_Estado.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record is reloaded by its item number, which discards unsaved edits; an unsaved one
    ''' is cleared and the form returns to new mode.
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
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved record, deletes the row and renumbers the rest; for an unsaved one, only asks
    ''' whether to drop the entry. Either way the grid reloads and the form goes back to a blank new
    ''' record.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                ' The confirmation defaults to No, so pressing Enter by accident does not delete.
                If MsgBox("Confirma Exclusão do Item : " + Me.lbl_Estado.Text + "?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Loading_Inicia(False)

                ' The row is identified by branch and item number, not by CD_ID.
                Deleta_Dados("TBL_EMPRESAS_FILIAIS_SUBSTITUTO_TRIBUTARIO", "(CD_FILIAL = " & Val(ed_Filial.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
                ' The grid loses a row, so the remembered index moves back one to stay in range
                ' after the reload.
                Linha_Atual = Linha_Atual - 1
                Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            Carrega_Grid_Itens()
            ' Comando 2 closes the working recordset so a later Gravar opens a new empty set
            ' instead of writing to the deleted row.
            Novo(2)

            Carrega_Inscricao_Estadual_ST_Filial()

            If Me.txt_Estado.Enabled Then
                Me.txt_Estado.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates state and IE, refuses a second row for the same state in this company and branch,
    ''' then inserts or updates through the working recordset and reloads the saved row. It stops at
    ''' once when Save is disabled.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Sending TAB moves focus off the current field so its Validating handler runs before
            ' the checks below read the error provider.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If IsNumeric(txt_Estado.Text) Then
                ' Nada.
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "Código do Estado é Obrigatório.", 2)
            End If

            ' An empty IE is stored as "ISENTO" and is then checked against the state like any
            ' other value.
            If Trim(txt_IE.Text) = "" Then
                txt_IE.Text = "ISENTO"
            End If

            Dim Dados_CampoRetorno() As String

            If IsNumeric(txt_Estado.Text) Then
                ' lbl_Estado holds "STATE/UF" as built by Localizar and txt_Estado_Validating.
                ' Example: "Paraná/PR" splits into two parts, and Trim of part 1 gives "PR" for
                ' CheckIE and Mascara_IE.
                Dados_CampoRetorno = Split(lbl_Estado.Text, "/")
                ' CheckIE's return value is used as the error text, so an empty string marks the
                ' IE as valid.
                Provider_Erro(frm_Principal.ErrorProvider, txt_IE, CheckIE(txt_IE.Text, Trim(Dados_CampoRetorno(1))), 2)

                If frm_Principal.ErrorProvider.GetError(txt_IE) <> "" Then
                    ' When invalid, the message is set again with the typed value appended, so the
                    ' user sees which value was rejected.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_IE, CheckIE(txt_IE.Text, Trim(Dados_CampoRetorno(1))) + " - " + txt_IE.Text, 2)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_IE, "", 2)
                    ' Only a valid IE is reformatted by Mascara_IE for the state's UF.
                    txt_IE.Text = Mascara_IE(Trim(Dados_CampoRetorno(1)), txt_IE.Text)
                End If
            End If

            ' Any error still shown on the form stops the save and moves focus to a field with an
            ' error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The duplicate check runs only for new rows; an update keeps its own state without a
            ' recount.
            If Not IsNumeric(lbl_ID.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se já Existe Configuração para o Estado/UF Atual."
                Application.DoEvents()
                If Busca_Count("TBL_EMPRESAS_FILIAIS_SUBSTITUTO_TRIBUTARIO", "CD_ESTADO = " & Val(txt_Estado.Text) & " AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Val(ed_Filial.Text)) > 0 Then
                    MsgBox("A Filial já Possui uma Inscrição para o Estado/UF Atual.", vbOKOnly + vbCritical, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Tabela As Recordset = TbMateriais_FornecedorItens
            Dim Sql_Insert As String

            With Tabela
                ' State 0 means closed. The filter CD_FILIAL = 0 opens a set with the table's
                ' columns, used only as a target for AddNew.
                If .State = 0 Then
                    Sql_Insert = "SELECT * FROM DBO.TBL_EMPRESAS_FILIAIS_SUBSTITUTO_TRIBUTARIO WHERE (CD_FILIAL = 0)"
                    .Open(Sql_Insert, System.Reflection.Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql_Insert = String.Empty
                End If

                ' Only new rows get AddNew and the creating user; an update writes over the row
                ' where Localizar left the cursor.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                'Sempre Busca os Seguintes Campos
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = ed_Filial.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ESTADO").Value = txt_Estado.Text
                .Fields("NR_IE").Value = txt_IE.Text
                ' The timestamp is read from the server through Busca_DataHora_Servidor.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            Tabela = Nothing
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Not IsNumeric(lbl_ID.Text) Then
                ' A new row's ID is read back with Busca_Identity before Localizar runs, so the
                ' form now treats the record as saved.
                lbl_ID.Text = Busca_Identity("TBL_EMPRESAS_FILIAIS_SUBSTITUTO_TRIBUTARIO")
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If

            ' When X_Novo_Registro_Item is set, the New key is sent so the user moves straight to
            ' the next entry.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
            Else
                'Nada
            End If

            Carrega_Inscricao_Estadual_ST_Filial()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Pending field changes are cancelled only when the recordset is open and on a row, so
            ' the next save does not carry half-written values.
            If TbMateriais_FornecedorItens.State = 1 AndAlso Not TbMateriais_FornecedorItens.BOF AndAlso Not TbMateriais_FornecedorItens.EOF Then TbMateriais_FornecedorItens.CancelUpdate()
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row whose item number is in Codigo_Pesquisado, fills the fields and labels,
    ''' reloads the header and grid, then switches to view mode. A zero code does nothing.
    ''' </summary>
    Private Sub Localizar()
        Try

            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            ' The fields are cleared first so values from the previous row never remain when the
            ' new row has nulls.
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Tabela As Recordset = TbMateriais_FornecedorItens
            Dim Sql_Pesq As String

            With Tabela
                If .State = 1 Then .Close()

                ' The branch comes from frm_Filial and the item from the shared Codigo_Pesquisado,
                ' which callers set just before this call.
                Sql_Pesq = "SELECT * FROM DBO.SEL_EMPRESAS_FILIAIS_SUBSTITUTO_TRIBUTARIO WHERE (CD_FILIAL = " & Val(frm_Filial.txt_Codigo.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"

                .Open(Sql_Pesq, System.Reflection.Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The shared code is reset once it has been used so a later call does not load the
                ' same row by mistake.
                Codigo_Pesquisado = 0
                Sql_Pesq = String.Empty

                ' No match: view mode on the cleared fields and the loading indicator closed here,
                ' because this path skips Carrega_Grid_Itens.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)

                    Loading_Fim(False)

                    Exit Sub
                End If

                '*************************************************************************************
                ' Preenchimento do Cabeçalho
                '*************************************************************************************

                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = .Fields("CD_ITEM").Value
                End If

                If IsNumeric(.Fields("CD_ESTADO").Value) Then
                    txt_Estado.Text = .Fields("CD_ESTADO").Value
                End If

                If Not IsDBNull(.Fields("NR_IE").Value) Then
                    txt_IE.Text = .Fields("NR_IE").Value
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

                ' The label is built as "DS_ESTADO/DS_UF"; Gravar and txt_IE_Validating split it
                ' on "/" to get the UF.
                If Not IsDBNull(.Fields("DS_ESTADO").Value) Then
                    lbl_Estado.Text = .Fields("DS_ESTADO").Value
                End If

                If Not IsDBNull(.Fields("DS_UF").Value) Then
                    lbl_Estado.Text = lbl_Estado.Text & "/" & .Fields("DS_UF").Value
                End If

            End With

            Tabela = Nothing

            ' The header and grid reload before Controla_Botoes(4), so the snapshot it takes
            ' includes the refreshed screen.
            Carrega_Dados_Cabecalho()

            Carrega_Grid_Itens()

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub Novo(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                Else
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                            If btn_Salvar.Enabled = True Then Exit Sub
                        End If
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbMateriais_FornecedorItens.State = 1 Then TbMateriais_FornecedorItens.Close()
            End If

            Type_Cast(Me)
            Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the branch code and name from the open frm_Filial into this form's header; every
    ''' query here filters on that branch.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Filial.Text = frm_Filial.txt_Codigo.Text
            lbl_Filial.Text = frm_Filial.txt_Filial.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the grid with every row of the branch, ordered by item number, and reselects the
    ''' remembered row.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try

            Dim Ds As DataSet = New DataSet
            Dim Dt As BindingSource = New BindingSource
            Dim Sql_Pesq As String
            Dim Pesquisa As String

            Sql_Pesq = "SELECT * FROM DBO.SEL_EMPRESAS_FILIAIS_SUBSTITUTO_TRIBUTARIO WHERE (CD_FILIAL = " & Val(ed_Filial.Text) & ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)

            Set_Data_Pesquisa(Sql_Pesq, Ds, "SEL_EMPRESAS_FILIAIS_SUBSTITUTO_TRIBUTARIO", 0)

            Dt.DataSource = Ds
            Dt.DataMember = Ds.Tables("SEL_EMPRESAS_FILIAIS_SUBSTITUTO_TRIBUTARIO").TableName
            dgv_Detalhamento.DataSource = Dt

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is left selected by the new binding, so it is cleared before Linha_Atual
                ' is selected; index 0 needs no change.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Loading_Fim(False)

            Pesquisa = String.Empty
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the branch's items as 1, 2, 3… in their current order. Example: after item 3 of 1,
    ''' 2, 3, 4 is deleted, 1 and 2 stay and 4 becomes 3. Rows are handled in ascending order and
    ''' each new number is never above the old one, so an update cannot hit a number still waiting
    ''' to be renumbered.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try

            Dim TbTemp As Recordset = New Recordset
            Dim Sql As String

            With TbTemp
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT * FROM DBO.TBL_EMPRESAS_FILIAIS_SUBSTITUTO_TRIBUTARIO WHERE (CD_FILIAL = " & Val(ed_Filial.Text) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbTemp, Sql)

                Sql = String.Empty

                Dim Linha_Item As Integer

                If .RecordCount > 0 Then
                    Linha_Item = 1
                    .MoveFirst()
                    While .EOF = False
                        ' Each row is matched by its old CD_ITEM read from the client-side copy,
                        ' so updates already made do not change the rows still to come.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_EMPRESAS_FILIAIS_SUBSTITUTO_TRIBUTARIO SET CD_ITEM = " & Linha_Item & " WHERE (CD_FILIAL = " & Val(ed_Filial.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Linha_Item = Linha_Item + 1
                        .MoveNext()
                    End While
                End If
                .Close()

                TbTemp = Nothing
            End With

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Aligns the first three column headers and turns off automatic columns, so the columns set up
    ''' for dgv_Detalhamento stay as designed when the data source is assigned.
    ''' </summary>
    Private Sub Alinha_Header()

        Try
            ' Coluna de Itens

            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

#Region "Botões do Menu"
    ''' <summary>
    ''' Each menu button sends the key bound to its action, so mouse and keyboard run through the
    ''' same KeyDown handler.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Eventos do Formulário"
    ''' <summary>
    ''' Closes each recordset that is still open (State 1) and releases it before Libera_Form runs
    ''' for this form.
    ''' </summary>
    Private Sub frm_Filial_Substituto_Tributario_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            If TbMateriais_FornecedorItens.State = 1 Then
                TbMateriais_FornecedorItens.Close()
            End If

            TbMateriais_FornecedorItens = Nothing

            If TbMateriais_Fornecedor_Total.State = 1 Then
                TbMateriais_Fornecedor_Total.Close()
            End If

            TbMateriais_Fornecedor_Total = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If

            TbPermissoes = Nothing
            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches the action keys, each only when Shift is not held. Focus goes to txt_Estado
    ''' before New and Cancel, so that field is ready for the blank record.
    ''' </summary>
    Private Sub frm_Filial_Substituto_Tributario_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try

            If (e.KeyCode = Cd_Novo And e.Shift = 0) Then
                e.Handled = False
                If txt_Estado.Enabled Then
                    txt_Estado.Focus()
                End If
                Novo(0)

            ElseIf (e.KeyCode = Cd_Salvar And e.Shift = 0) Then
                e.Handled = False
                Gravar(0)

            ElseIf (e.KeyCode = Cd_Imprimir And e.Shift = 0) Then
                e.Handled = False
                Relatorio()

            ElseIf (e.KeyCode = Cd_Editar And e.Shift = 0) Then
                e.Handled = False
                Alterar()

            ElseIf (e.KeyCode = Cd_Excluir And e.Shift = 0) Then
                e.Handled = False
                Excluir()

            ElseIf (e.KeyCode = Cd_Cancelar And e.Shift = 0) Then
                e.Handled = False
                If txt_Estado.Enabled Then
                    txt_Estado.Focus()
                End If
                Cancelar()

            ElseIf (e.KeyCode = Cd_InfoTab And e.Shift = 0) Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_EMPRESAS_FILIAIS_SUBSTITUTO_TRIBUTARIO", "SEL_EMPRESAS_FILIAIS_SUBSTITUTO_TRIBUTARIO")

            ElseIf (e.KeyCode = Cd_Sair And e.Shift = 0) Then
                e.Handled = False
                Me.Close()

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab receives every key press on the form.
    ''' </summary>
    Private Sub frm_Filial_Substituto_Tributario_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try

            Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When opened from a registration screen with a code waiting, loads that row and stops there.
    ''' Otherwise it prepares the grid, loads the header and items, and maximizes the window.
    ''' </summary>
    Private Sub frm_Filial_Substituto_Tributario_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select

            Alinha_Header()

            Carrega_Dados_Cabecalho()

            Carrega_Grid_Itens()

            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions are loaded first because Novo(0) at the end calls Controla_Botoes, which reads
    ''' TbPermissoes. Both recordsets get their connection and client cursor here, so later Opens
    ''' only need the SQL.
    ''' </summary>
    Private Sub frm_Filial_Substituto_Tributario_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            With Me.TbMateriais_FornecedorItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With Me.TbMateriais_Fornecedor_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With edit permission and a record being edited, asks whether to save. Cancel keeps the form
    ''' open, Yes saves, and No clears the errors. Closing is then refused while any error remains,
    ''' so a Yes whose save fails validation keeps the form open.
    ''' </summary>
    Private Sub frm_Filial_Substituto_Tributario_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Me.btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text + " não salvo." + vbCr + "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes
                            Gravar(0)

                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the form is disposed here after a No
                            ' answer.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If

                    End Select
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Eventos do GRID"
    ''' <summary>
    ''' Opens the clicked row by its item number and remembers its index for reselecting after the
    ''' grid reloads.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try

            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Localizar()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Código/Estado - txt_Estado"
    Private Sub txt_Estado_GotFocus(sender As Object, e As EventArgs) Handles txt_Estado.GotFocus
        ComFocus(Me, txt_Estado, "Código do Estado/UF.", 1)
    End Sub

    Private Sub txt_Estado_LostFocus(sender As Object, e As EventArgs) Handles txt_Estado.LostFocus
        SemFocus(Me, txt_Estado, 1)
    End Sub

    ''' <summary>
    ''' Each typed character is replaced by the code that Numeros returns for it.
    ''' </summary>
    Private Sub txt_Estado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Estado.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key opens the state lookup, the same as the button beside the field.
    ''' </summary>
    Private Sub txt_Estado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Estado.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Fornecedor_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the typed state code. An unknown code sets an error and cancels validation, so
    ''' focus stays in the field. A known code writes "STATE/UF" to lbl_Estado, which the IE check
    ''' needs.
    ''' </summary>
    Private Sub txt_Estado_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Estado.Validating
        Try
            If Not IsNumeric(txt_Estado.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "Código do Estado/UF é Obrigatório.", 2)
                Me.lbl_Estado.Text = ""
                Exit Sub
            End If

            ' When the text equals txt_DescCampo, no lookup runs and the label keeps its value.
            If txt_Estado.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Estado.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado."
                Application.DoEvents()

                Dim TbTemp As Recordset = New Recordset
                Dim Sql As String

                With TbTemp
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_ESTADO, DS_UF FROM DBO.TBL_ENDERECO_ESTADOS WHERE CD_ESTADO = " & Val(txt_Estado.Text)
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbTemp, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "Nenhum Registro com este Código", 2)
                        e.Cancel = True
                    Else
                        lbl_Estado.Text = .Fields("DS_ESTADO").Value & "/" & .Fields("DS_UF").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "", 2)
                    End If

                    .Close()
                    TbTemp = Nothing
                End With
            Else
                Me.lbl_Estado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "Código do Estado/UF é Obrigatório.", 2)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set to this form's Name plus "_Estados" before the three-column search form
    ''' opens.
    ''' </summary>
    Private Sub btn_Fornecedor_Click(sender As Object, e As EventArgs) Handles btn_Estado.Click
        Try

            frm_Nome = Name + "_Estados"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Inscrição Estadual - txt_IE"
    Private Sub txt_IE_GotFocus(sender As Object, e As EventArgs) Handles txt_IE.GotFocus
        ComFocus(Me, txt_IE, "Inscrição Estadual.", 0)
    End Sub

    ''' <summary>
    ''' Same character filter as txt_Estado, applied through Numeros.
    ''' </summary>
    Private Sub txt_IE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_IE.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Enter in the last field asks to save, with No as the default button.
    ''' </summary>
    Private Sub txt_IE_KeyDown(ByVal sender As Object, e As KeyEventArgs) Handles txt_IE.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbYes Then
                Gravar(0)
            End If
            Exit Sub
        End If
    End Sub

    Private Sub txt_IE_LostFocus(sender As Object, e As EventArgs) Handles txt_IE.LostFocus
        SemFocus(Me, txt_IE, 1)
    End Sub

    ''' <summary>
    ''' Same IE check as Gravar, done when leaving the field; it needs a state code first because
    ''' the UF comes from lbl_Estado.
    ''' </summary>
    Private Sub txt_IE_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_IE.Validating
        Try
            If Not IsNumeric(txt_Estado.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_IE, "Código do Estado/UF deve ser Informado para Validar a Inscrição Estadual.", 2)
                Exit Sub
            End If

            Dim Dados_CampoRetorno() As String
            Dados_CampoRetorno = Split(Me.lbl_Estado.Text, "/")

            If Trim(txt_IE.Text) = "" Then
                txt_IE.Text = "ISENTO"
            End If

            Provider_Erro(frm_Principal.ErrorProvider, txt_IE, CheckIE(txt_IE.Text, Trim(Dados_CampoRetorno(1))), 2)

            ' A non-empty error means CheckIE rejected the value; the message is set again with
            ' the typed value appended.
            If frm_Principal.ErrorProvider.GetError(txt_IE) <> "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_IE, CheckIE(txt_IE.Text, Trim(Dados_CampoRetorno(1))) + " - " + txt_IE.Text, 2)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_IE, "", 2)
                txt_IE.Text = Mascara_IE(Trim(Dados_CampoRetorno(1)), txt_IE.Text)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub
#End Region
    ''' <summary>
    ''' The change history opens only for a saved record. frm_Nome is set to this form's Name before
    ''' the log search form opens.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Name

            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
End Class
