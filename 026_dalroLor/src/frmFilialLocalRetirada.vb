' Edits the pickup-location records of one branch, stored in TBL_FILIAIS_LOCAL_RETIRADA and keyed
' by branch code plus item number, through a repository built on Load. Toolbar buttons only send
' keystrokes, so mouse and keyboard both reach the KeyDown dispatcher, which calls Novo, Gravar,
' Alterar, Excluir or Cancelar. ControlaBotoes switches the form between new (1), edit (3) and
' read-only (4) modes according to the user's permission recordset. A numeric lblID marks a record
' that is already saved, and Codigo_Pesquisado names the item that Localizar reloads after saving,
' cancelling or a grid double-click. Field validators post messages on the main form's
' ErrorProvider, and Gravar and FormClosing refuse to go on while any message remains.
Imports System.ComponentModel
Imports Ninject

Public Class frmFilialLocalRetirada

    ''' <summary>
    ''' Last CEP text that was sent to the address lookup in txtCEPRetirada_Validating.
    ''' </summary>
    Private CEP As String
    ''' <summary>
    ''' Passed to Funcoes.Get_CEP together with the address boxes during CEP validation.
    ''' </summary>
    Private _dsUF As String
    ''' <summary>
    ''' Permission recordset filled on Load; its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields drive
    ''' every button state in ControlaBotoes and the save prompt in FormClosing, so it must be
    ''' loaded before the first ControlaBotoes call.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Created once in Load and shared by every lookup, save, grid load and city search on this
    ''' form.
    ''' </summary>
    Private _localRetiradaRepositorio As Mivorio.Empresarial.Repositorio.Filiais.LocalRetiradaRepositorio
    ''' <summary>
    ''' Grid row index to reselect after the grid is rebound; a grid double-click sets it, Excluir
    ''' lowers it by one, and CarregaGridItens reads it.
    ''' </summary>
    Private Linha_Atual As Integer
    Private _cepLocalRetirada As String
    Private _ufLocalRetirada As String
    ''' <summary>
    ''' Identifier returned by the last insert-or-update, shown in lblID when a new record is saved.
    ''' </summary>
    Private _codigoIdentificador As Integer

    ''' <summary>
    ''' Points the toolbar at the main form's shared image list and gives each button an image taken
    ''' from that list by index.
    ''' </summary>
    Private Sub CarregaImagens()
        Try
            'Carrega o ImageList no ToolBar
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            ' Every method on this form sends its exception to Trata_Erros with the message and
            ' the current method name, so a failure is reported instead of rising out of the event
            ' handler.
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the form's mode: 1 prepares a new record, 3 unlocks the loaded record for editing, 4
    ''' locks the fields after a save, cancel or load. Any other value changes only the status text.
    ''' A user with none of the three permissions gets every field and action button disabled,
    ''' whatever the command.
    ''' </summary>
    Private Sub ControlaBotoes(ByVal Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status bar repaint before the permission checks and field toggling
            ' run.
            System.Windows.Forms.Application.DoEvents()
            'Valida os botões com as permissões do usuario
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False _
            And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                'Desabilita Todos os Campos
                Call Procedures.Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 '(NOVO)
                        '**********************************************
                        'HABILITA PARA SOMENTE ADICIONAR NOVO REGISTRO
                        '**********************************************
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            'Habilita todo o Form
                            Call Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Procedures.Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' Fills the next item number for this branch. The branch comes from the
                        ' branch form's code box: a code of "12" gives the filter "CD_FILIAL =
                        ' 12", and a non-numeric code becomes 0 through Val.
                        ed_Item.Text = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_FILIAIS_LOCAL_RETIRADA", "CD_FILIAL = " & CLng(Val(frm_Filial.txt_Codigo.Text)))
                        Call FormataCampos()
                        ' Copies the branch header so that ed_Filial holds the key that Gravar,
                        ' Excluir and CarregaGridItens use.
                        Call CarregaDadosCabecalho()
                        frm_Principal.ErrorProvider.Clear()
                        If txtNrCNPJ.Enabled Then
                            txtNrCNPJ.Focus()
                        End If

                    Case 3 '(EDITAR)
                        '**********************************************
                        'HABILITA PARA SOMENTE PERMITIR A ALTERAÇÃO DO REGISTRO
                        '**********************************************
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            ' Delete is offered in edit mode only when the user also has the
                            ' delete permission.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    ' Read-only mode: Salvar, Excluir and Cancelar go off, and Novo and Editar
                    ' come back only when the matching permission allows them. A disabled Editar
                    ' therefore signals an open edit, which FormClosing and Novo test.
                    Case 4 '(SALVAR/CANCELAR)
                        '**********************************************
                        'HABILITA PARA NÃO PERMITIR A ALTERAÇÃO DO REGISTRO
                        '**********************************************
                        Call Procedures.Habilita_Campo(2, Me)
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
                End Select
            End If
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode only when Editar is enabled, so the keyboard shortcut cannot bypass the
    ''' permission and mode checks already applied to the button.
    ''' </summary>
    Private Sub Alterar()
        Try

            If btn_Editar.Enabled = False Then Exit Sub
            Call Me.ControlaBotoes(3) 'chama botões
            If txtCEPRetirada.Enabled = True Then
                txtCEPRetirada.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric lblID means the record exists in the database, so cancelling reloads its stored
    ''' values. Otherwise the typed data is cleared and the form returns to new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try

            'a variavel abaixo tem serventia para descobrir se o código foi inserido algum dia
            If IsNumeric(lblID.Text) = True Then
                ' Localizar reads the item to load from this shared variable, so it must be set
                ' before the call.
                Codigo_Pesquisado = ed_Item.Text
                Call Me.Localizar()
            Else
                Call Procedures.Type_Cast(Me)
                Call Me.ControlaBotoes(1)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved record, asks for confirmation and deletes the row matching branch and item. For
    ''' an unsaved one, only asks whether to drop the entry. Both paths then rebind the grid and
    ''' start a new record.
    ''' </summary>
    Private Sub Excluir()
        Try

            ' Same guard as Alterar: the delete shortcut works only while the button is enabled.
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lblID.Text) = True Then
                'pergunta se deseja excluir?
                If MsgBox("Confirma Exclusão do Local de Retirada de : " + lblCidadeRetirada.Text + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
                Call Procedures.Loading_Inicia(False)
                ' The delete filter uses both keys. For branch 3 and item 2 it becomes "(CD_FILIAL
                ' = 3) AND (CD_ITEM = 2)", and Val turns non-numeric text into 0.
                Call Procedures.Deleta_Dados("TBL_FILIAIS_LOCAL_RETIRADA", "(CD_FILIAL = " & CLng(Val(ed_Filial.Text)) & ") AND (CD_ITEM = " & CLng(Val(ed_Item.Text)) & ")")

                ' Moves the remembered grid row up one so that CarregaGridItens selects the row
                ' above the deleted one.
                Linha_Atual = Linha_Atual - 1

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            Call CarregaGridItens()

            ' Passing 2 instead of 0 skips Novo's "save record?" prompt, since the record has just
            ' been deleted or dropped.
            Call Me.Novo(2)
            If txtCEPRetirada.Enabled = True Then
                txtCEPRetirada.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the required fields, builds or updates the entity, saves it through the
    ''' repository, and then reloads it through Localizar so the screen shows what was stored.
    ''' </summary>
    Private Sub Gravar()

        Try

            ' Saving is allowed only in new or edit mode, when ControlaBotoes has enabled Salvar.
            If btn_Salvar.Enabled = False Then Exit Sub

            'Força o Leaving dos controles
            System.Windows.Forms.SendKeys.Send("{TAB}")

            'Verifica Todos os Campos Obrigatórios antes de gravar
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()
            ' Only the city code and the CEP are checked here; the other fields depend on their
            ' own Validating handlers having posted or cleared errors.
            If Not IsNumeric(txtCidadeRetirada.Text) Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtCidadeRetirada, "Código da Cidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Trim(txtCEPRetirada.Text) = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtCEPRetirada, "Número CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            'Verifica se existe algum Campo Inválido
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Call FormataCampos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Call Procedures.Loading_Inicia(False)

            ' Looks for an existing row with the same branch and item. Its presence is what
            ' separates an update from an insert, so the creation user and date are written only
            ' once.
            Dim localRetirada As Mivorio.Empresarial.BD.Tabelas.Filiais.LocalRetirada = _localRetiradaRepositorio.BuscarLocalRetirada(CInt(ed_Filial.Text), CInt(ed_Item.Text)).FirstOrDefault

            If IsNothing(localRetirada) Then
                localRetirada = New Mivorio.Empresarial.BD.Tabelas.Filiais.LocalRetirada
                localRetirada.CodigoUsuario = Variaveis.Codigo_Usuario
                localRetirada.DataCadastro = Funcoes.Busca_DataHora_Servidor(4)
            End If

            ' The keys and the updating user are written on every save, for new and existing rows
            ' alike.
            localRetirada.CodigoItem = CInt(ed_Item.Text)
            localRetirada.CodigoUsuarioAtualizou = Variaveis.Codigo_Usuario
            localRetirada.CodigoFilial = CInt(ed_Filial.Text)

            ' Number, complement and street are cleared when emptied. The other optional fields
            ' are assigned only when filled, so on an update an emptied one keeps the stored value.
            If IsNumeric(txtNumeroRetirada.Text) Then
                localRetirada.NumeroRetirada = CInt(txtNumeroRetirada.Text)
            Else
                localRetirada.NumeroRetirada = Nothing
            End If

            If Trim(txtComplementoRetirada.Text) <> "" Then
                localRetirada.ComplementoRetirada = txtComplementoRetirada.Text
            Else
                localRetirada.ComplementoRetirada = Nothing
            End If

            If IsNumeric(txtCidadeRetirada.Text) Then
                localRetirada.CodigoCidadeRetirada = CInt(txtCidadeRetirada.Text)
            End If

            If Trim(txtEnderecoRetirada.Text) <> "" Then
                localRetirada.EnderecoRetirada = txtEnderecoRetirada.Text
            Else
                localRetirada.EnderecoRetirada = Nothing
            End If

            If Trim(txtInscricaoEstadual.Text) <> "" Then
                ' Only the digits of the state registration are stored, while CpfCnpj below keeps
                ' the mask that the CNPJ validator put in.
                localRetirada.InscricaoEstadual = Funcoes.ObterSomenteNumeros(txtInscricaoEstadual.Text.ToString)
            End If

            If Trim(txtBairroRetirada.Text) <> "" Then
                localRetirada.BairroRetirada = txtBairroRetirada.Text
            End If

            If Trim(txtCEPRetirada.Text) <> "" Then
                localRetirada.CepRetirada = txtCEPRetirada.Text
            End If

            If Trim(txtLetraRetirada.Text) <> "" Then
                localRetirada.LetraRetirada = txtLetraRetirada.Text
            End If

            If Trim(txtNrCNPJ.Text) <> "" Then
                localRetirada.CpfCnpj = txtNrCNPJ.Text
            End If

            ' The update stamp takes the server time on every save, updates included.
            localRetirada.DataAtualizacao = Funcoes.Busca_DataHora_Servidor(4)
            ' The default flag is True for any selected index except 0: index 1 stores True, index
            ' 0 stores False, and Localizar turns the flag back into 1 or 0 for the combo.
            localRetirada.LocalRetiradaPadrao = cmbLocalPadrao.SelectedIndex <> 0

            ' The repository decides between insert and update from this entity and returns the
            ' identifier kept in _codigoIdentificador.
            _codigoIdentificador = _localRetiradaRepositorio.InserirAtualizarLocalRetirada(localRetirada)

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new record gets its identifier in lblID, so later Cancelar, Excluir and history
            ' calls treat it as saved. Both branches then reload the item by its number.
            If Not IsNumeric(lblID.Text) Then
                lblID.Text = _codigoIdentificador
                Codigo_Pesquisado = ed_Item.Text
                Call Me.Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Call Me.Localizar()
            End If

            ' When the shared setting asks for it, sends the "new" key so that a fresh record
            ' starts right after the save.
            If Variaveis.X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the item named by Codigo_Pesquisado for the current branch into the fields, refreshes
    ''' header and grid, and leaves the form read-only.
    ''' </summary>
    Private Sub Localizar()
        Try

            ' An unset search code means there is nothing to load, so the form is left as it is.
            If Codigo_Pesquisado = Nothing Then Exit Sub
            ' Called before filling the fields, the same step Novo and Cancelar take before
            ' resetting the form.
            Call Procedures.Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Call Procedures.Loading_Inicia(False)

            Dim localRetirada As Mivorio.Empresarial.BD.Tabelas.Filiais.LocalRetirada = _localRetiradaRepositorio.BuscarLocalRetirada(CInt(ed_Filial.Text), CInt(Codigo_Pesquisado)).FirstOrDefault

            ed_Item.Text = localRetirada.CodigoItem

            ' The number box is written only when the stored number has a value; otherwise it
            ' keeps what Type_Cast left in it.
            If localRetirada.NumeroRetirada.HasValue Then
                txtNumeroRetirada.Text = localRetirada.NumeroRetirada
            End If
            txtCidadeRetirada.Text = localRetirada.CodigoCidadeRetirada
            txtComplementoRetirada.Text = localRetirada.ComplementoRetirada
            txtEnderecoRetirada.Text = localRetirada.EnderecoRetirada
            txtInscricaoEstadual.Text = localRetirada.InscricaoEstadual
            txtBairroRetirada.Text = localRetirada.BairroRetirada
            txtCEPRetirada.Text = localRetirada.CepRetirada
            txtLetraRetirada.Text = localRetirada.LetraRetirada
            txtNrCNPJ.Text = localRetirada.CpfCnpj
            lbl_DtCadastro.Text = localRetirada.DataCadastro
            lbl_DtAtualizacao.Text = localRetirada.DataAtualizacao
            ' The Boolean flag becomes 1 or 0 and selects that index, which matches the
            ' SelectedIndex <> 0 rule in Gravar.
            cmbLocalPadrao.SelectedIndex = Convert.ToInt32(localRetirada.LocalRetiradaPadrao)

            st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            System.Windows.Forms.Application.DoEvents()
            lbl_Usuario.Text = localRetirada.CodigoUsuario
            lbl_UsuarioAt.Text = localRetirada.CodigoUsuarioAtualizou
            ' The city label shows name and state as "Name/UF", the same format the city validator
            ' uses.
            lblCidadeRetirada.Text = $"{localRetirada.Cidade.Nome}/{localRetirada.Cidade.Uf}"

            ' Setting lblID to the item number marks the form as holding a saved record for
            ' Cancelar, Excluir and the history button.
            lblID.Text = localRetirada.CodigoItem

            Call Me.CarregaDadosCabecalho()

            Call CarregaGridItens()

            ' Mode 4 locks the fields; the user must press Editar before changing the loaded
            ' record.
            Call ControlaBotoes(4)
            Call Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 (what Novo(Nothing) passes for a Byte) is a user request: it runs only while Novo
    ''' is enabled and asks to save first when Editar is off, which means an edit is in progress.
    ''' Any other value, such as 2 from Excluir, skips both checks.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()
            If Comando = Nothing Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        ' If the user answers Yes, the current entry is saved before the form is
                        ' cleared, and Gravar's own checks can still stop that save.
                        Call Gravar()
                    End If
                End If
            End If
            Call Procedures.Type_Cast(Me)
            Call FormataCampos()
            Call Me.ControlaBotoes(1) 'chama botões
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the branch code, name and user from the open branch form. The date is the branch's
    ''' registration date as dd/MM/yyyy when that label holds a date, and the server date otherwise.
    ''' </summary>
    Private Sub CarregaDadosCabecalho()
        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()
            ' ed_Filial supplies the branch key for every repository call and delete on this form.
            ed_Filial.Text = frm_Filial.txt_Codigo.Text
            lblFilial.Text = frm_Filial.txt_Filial.Text
            If IsDate(frm_Filial.lbl_DtCadastro.Text) Then
                ed_DtEmissao.Text = Format(CDate(frm_Filial.lbl_DtCadastro.Text), "dd/MM/yyyy")
            Else
                ed_DtEmissao.Text = Funcoes.Busca_DataHora_Servidor(1)
            End If
            ed_Usuario.Text = frm_Filial.lbl_Usuario.Text
            'Retorna padrão
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only posts status text and pumps messages; both the save and new-record paths call it before
    ''' going on.
    ''' </summary>
    Private Sub FormataCampos()
        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Grid de pesquisa"

    ''' <summary>
    ''' Rebinds the grid to every pickup location of the current branch and reselects the remembered
    ''' row.
    ''' </summary>
    Private Sub CarregaGridItens()
        Try

            Dim bsBuscaItens As New BindingSource

            st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()

            Call Procedures.Loading_Inicia(False)

            ' The branch comes from ed_Filial, so CarregaDadosCabecalho must have filled it first;
            ' CInt fails on empty text, and that error goes to Trata_Erros.
            dgv_Detalhamento.DataSource = _localRetiradaRepositorio.BuscarTodosLocaisRetiradaPorFilial(CInt(ed_Filial.Text))

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is left to the grid's default selection. A later row is selected after the
                ' first row is deselected, so only one row looks current.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Call Procedures.Loading_Fim(False)

            Dim Msg As String = String.Empty
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Centres the headers of three grid columns, looked up by name, so these column names must
    ''' exist when it runs. It then turns off column auto-generation.
    ''' </summary>
    Private Sub AlinhaHeader()
        Try

            'AJUSTA ALINHAMENTO DO HEADER DO GRID
            dgv_Detalhamento.Columns("CodigoItem").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CodigoCidadeRetirada").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("UfCidade").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Funções Formulário"

    ''' <summary>
    ''' Requests the given address and returns True when any response arrives. On any exception it
    ''' shows a message asking for the address to be typed by hand and returns False.
    ''' </summary>
    Public Function ConexaoInternet(ByVal url As String) As Boolean
        'Declara um WebRequest

        Dim request As System.Net.WebRequest

        'tenta acessar o conteúdo do site
        request = System.Net.WebRequest.Create(New Uri(url))

        Try

            'captura resposta do servidor
            request.GetResponse().Close()

            request = Nothing 'limpa menmória
            Return True 'retorna true caso ok

        Catch

            'gerou erro, exibe mensagem de erro
            MsgBox("Não  Foi Possivel Acessar a Internet. Informe Manualmente os Dados do Endereço.", MsgBoxStyle.Critical, My.Application.Info.Title)

            request = Nothing  'limpa menmória

            Return False 'retorna false caso erro

        End Try

    End Function

#End Region

#Region "FORMULÁRIO"

    ''' <summary>
    ''' Closes the permission recordset only when it is open (ADO state 1), then releases the form
    ''' through Libera_Form.
    ''' </summary>
    Private Sub frmFilialLocalRetirada_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try

            'Saindo... Fechando conexões com Banco de Dados
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Procedures.Libera_Form(Me)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central command dispatcher. Each shortcut key counts only when Shift is not held, and the
    ''' toolbar buttons reach these same branches through SendKeys.
    ''' </summary>
    Private Sub frmFilialLocalRetirada_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to the CEP box first, so a validator pending on the current field
                ' runs before the form resets.
                If txtCEPRetirada.Enabled = True Then
                    txtCEPRetirada.Focus()
                End If
                ' Nothing becomes 0 for the Byte parameter, which makes this a user request that
                ' goes through Novo's button and save-prompt checks.
                Call Me.Novo(Nothing)
            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Me.Gravar()
            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Me.Alterar()
            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Me.Excluir()
            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txtCEPRetirada.Enabled = True Then
                    txtCEPRetirada.Focus()
                End If
                Call Me.Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Shows table information for TBL_FILIAIS_LOCAL_RETIRADA with an empty second
                ' argument.
                Call Procedures.Informacao_Tabelas(Me, "TBL_FILIAIS_LOCAL_RETIRADA", "")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frmFilialLocalRetirada_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key press on the form so that Enter moves between fields
            ' like Tab.
            Call Procedures.Enter_Tab(Me, e) 'transforma o enter em tab
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When another form opened this one with a positive search code, jumps straight to that
    ''' record. Otherwise it fills the branch header, lists the branch's locations, focuses the CNPJ
    ''' box and maximizes.
    ''' </summary>
    Private Sub frmFilialLocalRetirada_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try

            ' Variaveis.frm_Nome and Codigo_Pesquisado are shared values that the calling form
            ' sets before opening this one.
            If Variaveis.frm_Nome = "CHAMOU_CADASTRO" AndAlso Variaveis.Codigo_Pesquisado > 0 Then
                Call AlinhaHeader()
                Call Me.Localizar()
            Else
                'configura Grid do detalhamento
                Call AlinhaHeader()
                Call CarregaDadosCabecalho()
                Call CarregaGridItens()

                If txtNrCNPJ.Enabled Then
                    txtNrCNPJ.Focus()
                End If

                Me.WindowState = FormWindowState.Maximized
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "FORMULÁRIO"

    Private Sub frmFilialLocalRetirada_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            ' The repository gets its database context from the Ninject kernel. Everything below
            ' needs it, so it is created first.
            _localRetiradaRepositorio = New Mivorio.Empresarial.Repositorio.Filiais.LocalRetiradaRepositorio(Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)())

            'Pega permissões que o Usuário tem na tela
            Call Procedures.Get_Permissao_Usuario(TbPermissoes, Me)

            'Atalho da Barra de Menus
            Call Procedures.Dicas_BarraMenu(Me, bar_Menu)

            'carrega imagens para barra de menus
            Call CarregaImagens()

            'Coloca o formulário no panel central
            Call Procedures.Carrega_Configuracoes_Formulario(Me)

            'cria um controle fantasma para mudar o foco quando tiver validação
            Call Procedures.Cria_TxtFoco(Me)

            'Chama Procedimento de Inicialização de novo registro
            Call Novo(Nothing)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a user with alter permission and an open edit (Editar disabled), offers Yes/No/Cancel
    ''' with Cancel as the default. Whatever the answer, any remaining ErrorProvider message then
    ''' keeps the form open.
    ''' </summary>
    Private Sub frmFilialLocalRetirada_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text + ChrW(32) + "não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            ' After Yes, a save that fails validation leaves errors on the
                            ' provider, so the close is cancelled below and the user stays on the
                            ' form.
                            Call Me.Gravar()

                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the close comes from the parent MDI window closing, dropping
                            ' the changes also disposes this form right away.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Call Me.Dispose()
                            End If

                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' Verifica_ErrorProvider returns True while any field still has an error, and that
                ' value cancels the close.
                e.Cancel = Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Novo.Click
        Try

            ' Each toolbar button only simulates its shortcut key. The real work happens in the
            ' KeyDown handler, so mouse and keyboard share the same checks.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Editar.Click
        Try

            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Excluir.Click
        Try

            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if wired elsewhere. It sends the print
    ''' shortcut, which this form's KeyDown does not dispatch.
    ''' </summary>
    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try

            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Salvar.Click
        Try

            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Cancelar.Click
        Try

            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Ajuda.Click
        Try

            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Informacao.Click
        Try

            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click
        Try

            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the double-clicked row by its CodigoItem cell and remembers the row index so that the
    ''' reload reselects it.
    ''' </summary>
    Private Sub dgvDetalhamento_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try

            If dgv_Detalhamento.RowCount > 0 Then
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CodigoItem").Value
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index
                Call Localizar()
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The change history is offered only for a saved record (numeric lblID). frm_Nome tells the
    ''' search form which screen opened it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lblID.Text) Then
            Variaveis.frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

#End Region

#Region "CEP"

    ''' <summary>
    ''' A CEP with 8 digits after removing the hyphen triggers the address lookup. An empty CEP or
    ''' any other length posts an error, and e.Cancel is never set, so focus still moves on and
    ''' Gravar blocks the save instead.
    ''' </summary>
    Private Sub txtCEPRetirada_Validating(sender As Object, e As CancelEventArgs) Handles txtCEPRetirada.Validating

        Try
            If Trim(Replace(txtCEPRetirada.Text, "-", "")) = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtCEPRetirada, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                ' Text equal to txt_DescCampo skips the lookup, the same unchanged-field test the
                ' city and CNPJ validators use.
                If txtCEPRetirada.Text = txt_DescCampo Then Exit Sub
            End If

            ' For example, "12345-678" becomes "12345678" (8 digits) and is looked up, while
            ' "1234-5" becomes 5 digits and is reported as invalid.
            If Len(Replace(txtCEPRetirada.Text, "-", "")) = 8 Then

                CEP = txtCEPRetirada.Text

                ' Get_CEP fills the city code, city label, district and street boxes and _dsUF
                ' from the typed CEP.
                Call Funcoes.Get_CEP(txtCEPRetirada, txtCidadeRetirada, lblCidadeRetirada, txtBairroRetirada, txtEnderecoRetirada, _dsUF, False, True)

            ElseIf Trim(txtCEPRetirada.Text) = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtCEPRetirada, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtCEPRetirada, "Número do CEP Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txtCEPEntrega_GotFocus(sender As Object, e As EventArgs) Handles txtCEPRetirada.GotFocus
        Call Procedures.ComFocus(Me, txtCEPRetirada, "Número do CEP para Entrega.", 1)
    End Sub

    Private Sub txtCEPEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCEPRetirada.KeyPress
        ' Each key typed in the CEP box is replaced by whatever Funcoes.Numeros returns for its
        ' code, so the filtering rule lives in that function.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCEPEntrega_LostFocus(sender As Object, e As EventArgs) Handles txtCEPRetirada.LostFocus
        Call Procedures.SemFocus(Me, txtCEPRetirada, 1)
    End Sub

#End Region

#Region "Cidade Entrega"

    Private Sub txtCidadeRetirada_GotFocus(sender As Object, e As EventArgs) Handles txtCidadeRetirada.GotFocus
        Call Procedures.ComFocus(Me, txtCidadeRetirada, "Código da Cidade do Cliente para Entrega.", 1)
    End Sub

    Private Sub txtCidadeRetirada_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCidadeRetirada.KeyDown

        Try
            ' The search key opens the city search through the same handler as the button, passing
            ' this KeyEventArgs as its EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btnCidadeRetirada_Click(sender, e)
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txtCidadeRetirada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCidadeRetirada.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCidadeRetirada_LostFocus(sender As Object, e As EventArgs) Handles txtCidadeRetirada.LostFocus
        Call Procedures.SemFocus(Me, txtCidadeRetirada, 1)
    End Sub

    ''' <summary>
    ''' A numeric code must match a city, or an error is posted and e.Cancel keeps focus in the box.
    ''' A match or an empty or non-numeric entry clears the errors on both city and CEP, and Gravar
    ''' still requires the code to be numeric.
    ''' </summary>
    Private Sub txtCidadeRetirada_Validating(sender As Object, e As CancelEventArgs) Handles txtCidadeRetirada.Validating

        Try
            If txtCidadeRetirada.Text = txt_DescCampo Then        'Se não teve modificação sai fora
                Exit Sub
            End If
            If IsNumeric(txtCidadeRetirada.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade Entrega."
                System.Windows.Forms.Application.DoEvents()

                Dim cidadeRetirada As Mivorio.Empresarial.BD.Tabelas.Cidade = _localRetiradaRepositorio.BuscarCidade(CInt(txtCidadeRetirada.Text))

                If IsNothing(cidadeRetirada) Then
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtCidadeRetirada, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                    Exit Sub
                End If

                lblCidadeRetirada.Text = $"{cidadeRetirada.Nome}/{cidadeRetirada.Uf}"

                ' An empty message clears the error icon, so a CEP error left from an earlier
                ' lookup is also removed once a valid city is set.
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtCidadeRetirada, "", ErrorIconAlignment.MiddleLeft)
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtCEPRetirada, "", ErrorIconAlignment.MiddleLeft)

            Else
                ' A non-numeric entry blanks the city label rather than keeping a name that no
                ' longer matches the code.
                lblCidadeRetirada.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtCidadeRetirada, "", ErrorIconAlignment.MiddleLeft)
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtCEPRetirada, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btnCidadeRetirada_Click(sender As Object, e As EventArgs) Handles btnCidadeRetirada.Click
        Try

            Variaveis.frm_Nome = Me.Name
            ' frm_Nome is set before the city search opens, the same shared value Shown reads to
            ' learn which form made the call.
            Call Procedures.Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Endereço"

    Private Sub txtEnderecoRetirada_GotFocus(sender As Object, e As EventArgs) Handles txtEnderecoRetirada.GotFocus
        Call Procedures.ComFocus(Me, txtEnderecoRetirada, "Endereço para Entrega do Cliente.", 0)
    End Sub

    Private Sub txtEnderecoRetirada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEnderecoRetirada.KeyPress
        ' Every key in the street box goes through Funcoes.Letras with False, and its result
        ' replaces the typed character; the same filter is used for state registration,
        ' complement, district and letter.
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))
    End Sub

    Private Sub txtEnderecoRetirada_LostFocus(sender As Object, e As EventArgs) Handles txtEnderecoRetirada.LostFocus
        Call Procedures.SemFocus(Me, txtEnderecoRetirada, 1)
    End Sub

#End Region

#Region "Número"

    Private Sub txtNumeroRetirada_GotFocus(sender As Object, e As EventArgs) Handles txtNumeroRetirada.GotFocus
        Call Procedures.ComFocus(Me, txtNumeroRetirada, "Número do Endereço para Entrega do Cliente.", 0)
    End Sub

    Private Sub txtNumeroRetirada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumeroRetirada.KeyPress
        ' The house number accepts only what Funcoes.Numeros lets through, which keeps the
        ' IsNumeric test in Gravar consistent with what can be typed.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtNumeroRetirada_LostFocus(sender As Object, e As EventArgs) Handles txtNumeroRetirada.LostFocus
        Call Procedures.SemFocus(Me, txtNumeroRetirada, 1)
    End Sub

#End Region

#Region "Inscrição Estadual"

    Private Sub txtInscricaoEstadual_GotFocus(sender As Object, e As EventArgs) Handles txtInscricaoEstadual.GotFocus
        Call Procedures.ComFocus(Me, txtInscricaoEstadual, "Número para Entrega da Caixa Postal.", 0)
    End Sub

    Private Sub txtInscricaoEstadual_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtInscricaoEstadual.KeyPress
        ' The state registration box may receive masked text here, because Gravar keeps only its
        ' digits when saving.
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))
    End Sub

    Private Sub txtInscricaoEstadual_LostFocus(sender As Object, e As EventArgs) Handles txtInscricaoEstadual.LostFocus
        Call Procedures.SemFocus(Me, txtInscricaoEstadual, 1)
    End Sub

#End Region

#Region "Complemento"

    Private Sub txtComplementoRetirada_GotFocus(sender As Object, e As EventArgs) Handles txtComplementoRetirada.GotFocus
        Call Procedures.ComFocus(Me, txtComplementoRetirada, "Complemento do Endereço para Entrega.", 0)
    End Sub

    Private Sub txtComplementoRetirada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtComplementoRetirada.KeyPress
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))
    End Sub

    Private Sub txtComplementoRetirada_LostFocus(sender As Object, e As EventArgs) Handles txtComplementoRetirada.LostFocus
        Call Procedures.SemFocus(Me, txtComplementoRetirada, 1)
    End Sub

#End Region

#Region "Bairro"

    Private Sub txtBairroRetirada_GotFocus(sender As Object, e As EventArgs) Handles txtBairroRetirada.GotFocus
        Call Procedures.ComFocus(Me, txtBairroRetirada, "Descrição do Bairro para Entrega.", 0)
    End Sub

    Private Sub txtBairroRetirada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBairroRetirada.KeyPress
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))
    End Sub

    Private Sub txtBairroRetirada_LostFocus(sender As Object, e As EventArgs) Handles txtBairroRetirada.LostFocus
        Call Procedures.SemFocus(Me, txtBairroRetirada, 1)
    End Sub

#End Region

#Region "Letra Logradouro"

    Private Sub txtLetraRetirada_GotFocus(sender As Object, e As EventArgs) Handles txtLetraRetirada.GotFocus
        Call Procedures.ComFocus(Me, txtLetraRetirada, "Letra do Logradouro / Endereço para Entrega.", 0)
    End Sub

    Private Sub txtLetraRetirada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLetraRetirada.KeyPress
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))
    End Sub

    Private Sub txtLetraRetirada_LostFocus(sender As Object, e As EventArgs) Handles txtLetraRetirada.LostFocus
        Call Procedures.SemFocus(Me, txtLetraRetirada, 1)
    End Sub

#End Region

#Region "Informação do Número de CNPJ ou CPF"

    Private Sub txtNrCNPJ_GotFocus(sender As Object, e As EventArgs) Handles txtNrCNPJ.GotFocus
        Call Procedures.ComFocus(Me, txtNrCNPJ, "Número do CNPJ/CPF.", 0)
    End Sub

    Private Sub txtNrCNPJ_LostFocus(sender As Object, e As EventArgs) Handles txtNrCNPJ.LostFocus
        Call Procedures.SemFocus(Me, txtNrCNPJ, 1)
    End Sub

    ''' <summary>
    ''' Strips dots, slashes and hyphens and then chooses by digit count: 11 digits are checked as a
    ''' CPF, 14 as a CNPJ, and any other count is an error. Errors are posted without cancelling, so
    ''' Gravar later blocks the save.
    ''' </summary>
    Private Sub txtNrCNPJ_Validating(sender As Object, e As CancelEventArgs) Handles txtNrCNPJ.Validating

        Try
            If txtNrCNPJ.Text = txt_DescCampo Then        'Se não teve modificação sai fora
                Exit Sub
            End If
            txtNrCNPJ.Text = Replace(txtNrCNPJ.Text, ".", "")
            txtNrCNPJ.Text = Replace(txtNrCNPJ.Text, "/", "")
            txtNrCNPJ.Text = Replace(txtNrCNPJ.Text, "-", "")
            ' Any length other than 11 or 14 is rejected here, including an empty field that
            ' reaches this check with length 0.
            If Len(txtNrCNPJ.Text) <> 14 And Len(txtNrCNPJ.Text) <> 11 Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtNrCNPJ, "Informe um CNPJ ou CPF Válido..", ErrorIconAlignment.MiddleLeft)
            Else
                If Len(txtNrCNPJ.Text) = 11 Then
                    If Funcoes.CPF_Valido(txtNrCNPJ.Text) = True Then
                        'formata o Número do CPF
                        txtNrCNPJ.Text = Mid(txtNrCNPJ.Text, 1, 3) + "." + Mid(txtNrCNPJ.Text, 4, 3) + "." + Mid(txtNrCNPJ.Text, 7, 3) + "-" + Mid(txtNrCNPJ.Text, 10, 2)
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtNrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtNrCNPJ, "O Número " + txtNrCNPJ.Text() + " é um CPF Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                    End If
                ElseIf Len(txtNrCNPJ.Text) = 14 Then
                    If Mivorio.Empresarial.Utilitarios.UtilitarioTexto.CnpjValido(txtNrCNPJ.Text) Then
                        'formata o Número do CNPJ
                        txtNrCNPJ.Text = Mid(txtNrCNPJ.Text, 1, 2) + "." + Mid(txtNrCNPJ.Text, 3, 3) + "." + Mid(txtNrCNPJ.Text, 6, 3) + "/" + Mid(txtNrCNPJ.Text, 9, 4) + "-" + Mid(txtNrCNPJ.Text, 13, 2)
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtNrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtNrCNPJ, "O Número " + txtNrCNPJ.Text() + " é um CNPJ Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
