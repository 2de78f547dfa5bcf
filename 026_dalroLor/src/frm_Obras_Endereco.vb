' Edits the one address record kept per work (obra) whose code is shown on frm_Obras, reading and
' writing it through a LinqToDB context and checking ADODB permission flags. Load gets the context
' and permissions, then calls Novo, which clears the screen and fills the header from frm_Obras;
' Shown then calls Localizar to load any saved address. Keys and toolbar buttons both end up in
' the KeyDown handler, which dispatches to Gravar, Alterar, Excluir and Cancelar. Gravar and
' Excluir both finish by calling Localizar or Novo, which call Controla_Botoes to set which
' buttons and fields are enabled. Controla_Botoes also compares screen snapshots to write the
' change log.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml.Linq
Imports LinqToDB
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios

Public Class frm_Obras_Endereco

#Region "Variaveis - Endereco"

    ''' <summary>
    ''' Obtained from the Ninject kernel in Load; Gravar, Localizar and the city lookup all use it,
    ''' so nothing may query before Load runs.
    ''' </summary>
    Private _contexto As BancoContexto

    ''' <summary>
    ''' Permission row read in Load; its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags drive
    ''' Controla_Botoes and FormClosing, and FormClosed closes it.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    Dim _linhaAtual As Integer
    Dim _CEP As String
    ''' <summary>
    ''' State code from the CEP lookup or the loaded record; Gravar stores it only when it is not
    ''' blank.
    ''' </summary>
    Dim _UF As String
    ''' <summary>
    ''' Key returned by the last insert-or-update; Gravar shows it in lblID when the record was new.
    ''' </summary>
    Dim _codigoIdentificador As Integer
#End Region

#Region "Variaveis Logs"
    ''' <summary>
    ''' Screen snapshots for the change log: mode 1 resets both to one element, and mode 4 logs only
    ''' when the previous snapshot has more than one.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String = New String(0) {}
    Dim Vetor_Dados_Anterior() As String = New String(0) {}
#End Region

#Region "Procedimentos - Endereco"
    ''' <summary>
    ''' Every index here points into the main form's shared image list, so that list must hold at
    ''' least 97 images or the lookup throws and is reported through Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the screen mode: 1 is a blank new record, 3 is editing a loaded record, 4 is viewing a
    ''' loaded record. If the user has none of the three permissions, the fields are locked and
    ''' Salvar, Editar and Excluir are disabled whatever mode is asked for.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If (TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                Habilita_Campo(2, Me)

                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                ' Inside each mode the separate permission flags still decide which buttons turn
                ' on, so a user with only X_ALTERAR can edit but cannot create.
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Clearing the snapshots here means the first mode-4 pass after a new
                        ' record only stores a baseline and writes no log entry.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The next item number is computed from TBL_OBRA_ENDERECO for the current
                        ' work code taken from frm_Obras; frm_Obras must still be open with a code
                        ' in lbl_Cod.
                        edItem.Text = Busca_MaxItem("CD_ITEM", "TBL_OBRA_ENDERECO", "CD_OBRA = " & frm_Obras.lbl_Cod.Text)

                        Formata_Campos()

                        Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()

                    ' Without X_ALTERAR this branch changes nothing, so the screen stays in view
                    ' mode.
                    Case 3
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
                    ' View mode, reached after Localizar fills the screen; the snapshot must be
                    ' taken after the fields are loaded so it holds the stored values.
                    Case 4
                        Habilita_Campo(2, Me)

                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Example: after a save, Localizar reloads the fields and reaches this
                        ' point; the new snapshot is compared with the one from the previous load
                        ' and the differences are written for TBL_OBRA_ENDERECO under the id in
                        ' lblID. The current snapshot then becomes the baseline for the next
                        ' compare.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_OBRA_ENDERECO", lblID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select

            End If

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The Editar key reaches this method even when the button is off, so the enabled state is
    ''' checked first to keep the keyboard and the toolbar in step.
    ''' </summary>
    Private Sub Alterar()
        Try

            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            If txtCEP.Enabled Then
                txtCEP.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A saved record (numeric lblID) is reloaded from the database to drop the edits; an unsaved
    ''' one is cleared and the screen goes back to new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(lblID.Text) Then
                Codigo_Pesquisado = edItem.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' For a saved record this asks for confirmation and then deletes by work code. For a record
    ''' that is not yet saved it only asks whether to drop the entry. Either way the screen then
    ''' goes back to new-record mode through Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lblID.Text) Then
                If MsgBox(String.Format("Confirma Exclusão da Endereço de : {0}?", lbl_Cidade.Text), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)

                ' The filter has the form "CD_OBRA = n", so every address row of this work is
                ' removed; Val turns a non-numeric code into 0. Example: edObra "15" gives
                ' "CD_OBRA = 15".
                Call Deleta_Dados("TBL_OBRA_ENDERECO", String.Format("CD_OBRA = {0}", CLng(Val(edObra.Text))))

                _linhaAtual -= 1
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            Call Novo(2)

            If txtCEP.Enabled = True Then txtCEP.Focus()

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates, then inserts or updates the address of the current work and reloads it. If the
    ''' method leaves early, Salvar stays enabled, and Novo and FormClosing use that to tell that
    ''' the save did not finish.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sends a TAB so focus leaves the field being typed in and that field's Validating
            ' handler can run.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Both required checks only add errors to the shared ErrorProvider;
            ' Verifica_ErrorProvider below then also picks up errors left there by the CEP and
            ' city Validating handlers.
            If IsNumeric(txtCidade.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txtCidade, "Código da Cidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txtCEP.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txtCEP, "Número CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If


            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' The lookup is by work code alone, so each work has one address: an existing row is
            ' updated in place, otherwise a new object is created.
            Dim _Endereco = _contexto.BuscarTodosRegistros(Of EnderecoObra)(Function(x) x.CodigoObra = CDbl(edObra.Text)).LoadWith(Function(x) x.Cidade).FirstOrDefault()

            If IsNothing(_Endereco) Then
                _Endereco = New EnderecoObra
            End If

            _Endereco.CodigoUsuario = Variaveis.Codigo_Usuario
            _Endereco.CodigoItem = edItem.Text
            _Endereco.CodigoUsuarioAtualizou = Variaveis.Codigo_Usuario
            _Endereco.CodigoObra = edObra.Text

            ' Each optional value is copied only when the box holds something valid, so a box the
            ' user empties leaves the stored value as it was.
            If IsNumeric(txtNumero.Text) Then
                _Endereco.Numero = txtNumero.Text
            End If

            If Not (Trim(txtComplemento.Text) = "") Then
                _Endereco.Complemento = txtComplemento.Text
            End If

            If IsNumeric(txtCidade.Text) Then
                _Endereco.CodigoCidade = txtCidade.Text
            End If

            If Not (Trim(txtEndereco.Text) = "") Then
                _Endereco.Logradouro = txtEndereco.Text
            End If

            If Not (Trim(txtCxPostal.Text) = "") Then
                _Endereco.CaixaPostal = txtCxPostal.Text
            End If

            If Not (Trim(txtBairro.Text) = "") Then
                _Endereco.Bairro = txtBairro.Text
            End If

            If Not (Trim(txtCEP.Text) = "") Then
                _Endereco.Cep = txtCEP.Text
            End If

            If Not (Trim(txtLetra.Text) = "") Then
                _Endereco.Letra = txtLetra.Text
            End If

            ' SelectedIndex is an Integer, so IsNumeric always passes here and -1 is stored when
            ' nothing is selected.
            If IsNumeric(cmbTipoLogradouro.SelectedIndex) Then
                _Endereco.TipoLogradouro = cmbTipoLogradouro.SelectedIndex
            End If

            If IsNumeric(cmbTipoBairro.SelectedIndex) Then
                _Endereco.TipoBairro = cmbTipoBairro.SelectedIndex
            End If

            If Not (Trim(_UF) = "") Then
                _Endereco.Uf = _UF
            End If

            _Endereco.DataAtualizacao = Busca_DataHora_Servidor(4)
            _Endereco.DataCadastro = Busca_DataHora_Servidor(4)

            ' Insert or update happens in one call, and the returned key is kept for a new record.
            _codigoIdentificador = _contexto.InserirOuAtualizarObjeto(Of EnderecoObra)(_Endereco)

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Both branches reload through Localizar, which refills the screen from the database
            ' and sets view mode, including the change-log snapshot.
            If Not IsNumeric(lblID.Text) Then
                lblID.Text = _codigoIdentificador
                Codigo_Pesquisado = edItem.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = edItem.Text
                Call Localizar()
            End If

            ' When the user has asked for a new item after each save, the configured new-record
            ' key is sent as if pressed.
            If Variaveis.X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the saved address of the work whose code is in edObra, with its city. If there is
    ''' none, the screen goes to new-record mode. Otherwise the fields are filled and view mode is
    ''' set. edObra must hold a number before this runs, or CDbl throws and the error goes to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Localizar()
        Try

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' LoadWith brings the related city in the same query, which the city label below
            ' relies on.
            Dim _Endereco = _contexto.BuscarTodosRegistros(Of EnderecoObra)(Function(x) x.CodigoObra = CDbl(edObra.Text)).LoadWith(Function(x) x.Cidade).FirstOrDefault()

            If _Endereco Is Nothing Then
                Novo(2)
                Exit Sub
            End If

            If IsNumeric(_Endereco.CodigoId) Then
                lblID.Text = _Endereco.CodigoId
            End If

            If IsNumeric(_Endereco.CodigoItem) Then
                edItem.Text = _Endereco.CodigoItem
            End If

            If IsNumeric(_Endereco.CodigoItem) Then
                Codigo_Pesquisado = _Endereco.CodigoItem
            End If

            If IsNumeric(_Endereco.Numero) Then
                txtNumero.Text = _Endereco.Numero
            End If

            If IsNumeric(_Endereco.CodigoCidade) Then
                txtCidade.Text = _Endereco.CodigoCidade
            End If

            If IsDBNull(_Endereco.Complemento) = False Then
                txtComplemento.Text = _Endereco.Complemento
            End If

            If IsDBNull(_Endereco.Logradouro) = False Then
                txtEndereco.Text = _Endereco.Logradouro
            End If

            If IsDBNull(_Endereco.CaixaPostal) = False Then
                txtCxPostal.Text = _Endereco.CaixaPostal
            End If

            If IsDBNull(_Endereco.Bairro) = False Then
                txtBairro.Text = _Endereco.Bairro
            End If

            If IsDBNull(_Endereco.Cep) = False Then
                txtCEP.Text = _Endereco.Cep
            End If

            If IsDBNull(_Endereco.Letra) = False Then
                txtLetra.Text = _Endereco.Letra
            End If

            If IsDate(_Endereco.DataCadastro) Then
                lbl_DtCadastro.Text = _Endereco.DataCadastro
            End If

            If IsDate(_Endereco.DataAtualizacao) Then
                lbl_DtAtualizacao.Text = _Endereco.DataAtualizacao
            End If

            If IsDBNull(_Endereco.TipoLogradouro) = False Then
                cmbTipoLogradouro.SelectedIndex = Convert.ToInt32(_Endereco.TipoLogradouro)
            End If

            If IsDBNull(_Endereco.TipoBairro) = False Then
                cmbTipoBairro.SelectedIndex = Convert.ToInt32(_Endereco.TipoBairro)
            End If

            If IsDBNull(_Endereco.Uf) = False Then
                _UF = _Endereco.Uf
            End If

            st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            If IsDBNull(_Endereco.CodigoUsuario) = False Then
                lbl_Usuario.Text = _Endereco.CodigoUsuario
            End If

            If IsDBNull(_Endereco.CodigoUsuarioAtualizou) = False Then
                lbl_UsuarioAt.Text = _Endereco.CodigoUsuarioAtualizou
            End If

            If IsDBNull(_Endereco.CodigoCidade) = False Then
                ' The label shows the city as "Name/State", the same form the city Validating
                ' handler uses, for example "Cidade/UF".
                lbl_Cidade.Text = $"{_Endereco.Cidade.Nome}/{_Endereco.Cidade.Uf}"
            End If

            ' The header is refreshed before view mode is set, so the log snapshot includes the
            ' header fields.
            Carrega_Dados_Cabecalho()

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' With Comando 0 the user is offered a save while the screen is in edit or new mode (Editar
    ''' off). If that save stops on validation (Salvar still on), the screen is left as it is. Other
    ''' values skip the prompt and clear the screen at once.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the work's code, name, date and user from frm_Obras into the header. The code ends up
    ''' in edObra, which Localizar, Gravar and Excluir all filter by. If frm_Obras has no valid
    ''' registration date, the server date is used.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            edObra.Text = frm_Obras.lbl_Cod.Text
            lblObra.Text = frm_Obras.txt_Obra.Text
            If IsDate(frm_Obras.lbl_DtCadastro.Text) Then
                edDtEmissao.Text = Format(CDate(frm_Obras.lbl_DtCadastro.Text), "dd/MM/yyyy")
            Else
                edDtEmissao.Text = Busca_DataHora_Servidor(1)
            End If

            edUsuario.Text = frm_Obras.lbl_Usuario.Text

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Formata_Campos()
        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()


            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when a request to the given address gets a response. Any failure, including a
    ''' bad URL inside the Try, shows a message asking for manual entry and returns False. The Uri
    ''' is built before the Try, so a malformed address throws to the caller.
    ''' </summary>
    Public Function ConexaoInternet(ByVal url As String) As Boolean
        Dim _indisponivel As Net.WebRequest = Net.WebRequest.Create(New Uri(url))
        Try
            _indisponivel.GetResponse.Close()
            _indisponivel = Nothing
            Return True
        Catch
            MsgBox("Não  Foi Possivel Acessar a Internet. Informe Manualmente os Dados do Endereço.", MsgBoxStyle.Critical, My.Application.Info.Title)
            _indisponivel = Nothing
            Return False
        End Try
    End Function
#End Region

#Region "Evento Formulários - Endereco"
    Private Sub frm_Obras_Endereco_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' State 1 is ADO's open state, so only an open recordset is closed.
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Single dispatcher for the configured shortcut keys; the toolbar buttons send these same
    ''' keys, so both routes run the same code. Shift must be up, so a Shift plus key combination
    ''' with the same code does nothing here.
    ''' </summary>
    Private Sub frm_Obras_Endereco_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to the CEP box before the cancel runs, so the field being edited is
                ' left first.
                If txtCEP.Enabled = True Then txtCEP.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_OBRA_ENDERECO", "SEL_OBRAS")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Obras_Endereco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            Call Enter_Tab(Me, e)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' From another screen with a code already chosen, Localizar is called directly; the header was
    ''' filled earlier by Load through Novo(0), so edObra already holds the work code. Otherwise the
    ''' header is refreshed, the record is loaded and the form is maximized.
    ''' </summary>
    Private Sub frm_Obras_Endereco_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            Call Carrega_Dados_Cabecalho()
            Call Localizar()
            Me.WindowState = FormWindowState.Maximized

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters: the context must exist before any query, and the permissions must be loaded
    ''' before Novo(0), because Controla_Botoes reads TbPermissoes.
    ''' </summary>
    Private Sub frm_Obras_Endereco_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            _contexto = IoC.Kernel.Get(Of BancoContexto)()

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, Me.bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            Call Novo(0)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs only for users with X_Alterar and prompts only while in edit or new mode. Yes saves and
    ''' then blocks closing if errors remain. No clears the errors, so closing is not blocked, and
    ''' disposes the form when the MDI parent is closing. Cancel keeps the form open.
    ''' </summary>
    Private Sub frm_Obras_Endereco_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Barra de Botões"
    ''' <summary>
    ''' Each toolbar button sends its configured key instead of calling the action, so KeyDown stays
    ''' the single place where actions run.
    ''' </summary>
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The history is only available for a saved record; frm_Nome tells the search form which
    ''' screen opened it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lblID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
#End Region

#Region "Cidade"
    Private Sub txt_CEP_GotFocus(sender As Object, e As EventArgs) Handles txtCEP.GotFocus
        Call ComFocus(Me, txtCEP, "Número do CEP.", 1)
    End Sub
    Private Sub txt_CEP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCEP.KeyPress
        ' Numeros maps each typed character code to the one to keep, so only what it allows
        ' reaches the CEP box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_CEP_LostFocus(sender As Object, e As EventArgs) Handles txtCEP.LostFocus
        Call SemFocus(Me, txtCEP, 1)
    End Sub
    ''' <summary>
    ''' Hyphens are ignored when counting digits. Example: "12345-678" has 8 digits and triggers the
    ''' lookup that fills city, neighborhood, street and _UF, while "1234-56" has 6 and is flagged
    ''' invalid. An empty box is flagged as required. The error goes to the ErrorProvider without
    ''' cancelling, so focus may move on, but Gravar later refuses to save.
    ''' </summary>
    Private Sub txt_CEP_Validating(sender As Object, e As CancelEventArgs) Handles txtCEP.Validating
        Try

            If Trim(Replace(txtCEP.Text, "-", "")) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txtCEP, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf txtCEP.Text = txt_DescCampo Then
                Exit Sub
            End If

            If Len(Replace(txtCEP.Text, "-", "")) = 8 Then

                _CEP = txtCEP.Text
                Get_CEP(txtCEP, txtCidade, lbl_Cidade, txtBairro, txtEndereco, _UF, False, True)

            ElseIf Trim(txtCEP.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txtCEP, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, Me.txtCEP, "Número do CEP Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cidade_GotFocus(sender As Object, e As EventArgs) Handles txtCidade.GotFocus
        Call ComFocus(Me, txtCidade, "Código da Cidade da Obra.", 1)
    End Sub
    ''' <summary>
    ''' The configured search key opens the same city search as the button.
    ''' </summary>
    Private Sub txt_Cidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCidade.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Cidade_Click(sender, e)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Cidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCidade.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Cidade_LostFocus(sender As Object, e As EventArgs) Handles txtCidade.LostFocus
        Call SemFocus(Me, txtCidade, 1)
    End Sub
    ''' <summary>
    ''' A numeric code is looked up. When not found, the error is set and focus is held by
    ''' cancelling. When found, the label shows "Name/State" and empty messages are passed for both
    ''' the city and the CEP. A non-numeric entry, empty included, clears the label and both
    ''' messages, leaving Gravar's required check to catch it.
    ''' </summary>
    Private Sub txt_Cidade_Validating(sender As Object, e As CancelEventArgs) Handles txtCidade.Validating
        Try

            If txtCidade.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txtCidade.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade."
                Application.DoEvents()

                Dim _Cidade = _contexto.BuscarTodosRegistros(Of Cidade)(Function(x) x.Codigo = CDbl(txtCidade.Text)).FirstOrDefault()

                If IsNothing(_Cidade) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtCidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Cidade.Text = $"{_Cidade.Nome}/{_Cidade.Uf}"
                    Provider_Erro(frm_Principal.ErrorProvider, txtCidade, "", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txtCEP, "", ErrorIconAlignment.MiddleLeft)
                End If

            Else
                lbl_Cidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtCidade, "", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(frm_Principal.ErrorProvider, txtCEP, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' frm_Nome tells the city search which screen to return the chosen code to.
    ''' </summary>
    Private Sub btn_Cidade_Click(sender As Object, e As EventArgs) Handles btn_Cidade.Click
        Try

            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    Private Sub txt_Endereco_GotFocus(sender As Object, e As EventArgs) Handles txtEndereco.GotFocus
        Call ComFocus(Me, txtEndereco, "Endereço para Obra.", 0)
    End Sub
    Private Sub txt_Endereco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEndereco.KeyPress
        ' Letras(…, False) filters each typed character; the same filter is used for all the
        ' free-text boxes below, including the number box.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Endereco_LostFocus(sender As Object, e As EventArgs) Handles txtEndereco.LostFocus
        Call SemFocus(Me, txtEndereco, 1)
    End Sub

    Private Sub txt_Numero_GotFocus(sender As Object, e As EventArgs) Handles txtNumero.GotFocus
        Call ComFocus(Me, txtNumero, "Número do Endereço para Obra.", 0)
    End Sub
    Private Sub txt_Numero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Numero_LostFocus(sender As Object, e As EventArgs) Handles txtNumero.LostFocus
        Call SemFocus(Me, txtNumero, 1)
    End Sub

    Private Sub txt_CxPostal_GotFocus(sender As Object, e As EventArgs) Handles txtCxPostal.GotFocus
        Call ComFocus(Me, txtCxPostal, "Número para Obra da Caixa Postal.", 0)
    End Sub
    Private Sub txt_CxPostal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCxPostal.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_CxPostal_LostFocus(sender As Object, e As EventArgs) Handles txtCxPostal.LostFocus
        Call SemFocus(Me, txtCxPostal, 1)
    End Sub

    Private Sub txt_Complemento_GotFocus(sender As Object, e As EventArgs) Handles txtComplemento.GotFocus
        Call ComFocus(Me, txtComplemento, "Complemento do Endereço para Obra.", 0)
    End Sub
    Private Sub txt_Complemento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtComplemento.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Complemento_LostFocus(sender As Object, e As EventArgs) Handles txtComplemento.LostFocus
        Call SemFocus(Me, txtComplemento, 1)
    End Sub

    Private Sub txt_Bairro_GotFocus(sender As Object, e As EventArgs) Handles txtBairro.GotFocus
        Call ComFocus(Me, txtBairro, "Descrição do Bairro para Obra.", 0)
    End Sub
    Private Sub txt_Bairro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBairro.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Bairro_LostFocus(sender As Object, e As EventArgs) Handles txtBairro.LostFocus
        Call SemFocus(Me, txtBairro, 1)
    End Sub

    Private Sub txt_Letra_GotFocus(sender As Object, e As EventArgs) Handles txtLetra.GotFocus
        Call ComFocus(Me, txtLetra, "Letra do Logradouro / Endereço para Obra.", 0)
    End Sub
    Private Sub txt_Letra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLetra.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Letra_LostFocus(sender As Object, e As EventArgs) Handles txtLetra.LostFocus
        Call SemFocus(Me, txtLetra, 1)
    End Sub

End Class
