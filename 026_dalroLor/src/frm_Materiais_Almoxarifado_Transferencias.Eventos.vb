' Handles the events of the warehouse transfer form. Toolbar clicks become simulated key presses,
' so each command runs through one KeyDown dispatcher. Header, item and lookup boxes check typed
' codes against the database when focus leaves them. A failed check sets a message on
' frm_Principal.ErrorProvider, and sometimes cancels Validating to keep focus in the box. Gravar
' and the search both stop while that provider still holds an error. Lookup buttons write shared
' globals such as frm_Nome, frm_Chamou and Codigo_Pesquisado before opening a search or
' registration form. Most handlers catch exceptions and pass the message, with the handler's name,
' to Trata_Erros.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Materiais_Almoxarifado_Transferencias
    Inherits System.Windows.Forms.Form

#Region "Formulário"

    Private Sub frm_Materiais_Almoxarifado_Transferencias_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Each recordset is closed only when its State is open, because calling Close on an
            ' ADODB recordset that is already closed raises an error.
            If TbTransferencia.State = ADODB.ObjectStateEnum.adStateOpen Then TbTransferencia.Close()
            If TbTransferenciaItens.State = ADODB.ObjectStateEnum.adStateOpen Then TbTransferenciaItens.Close()
            If TbTransferencia_Total.State = ADODB.ObjectStateEnum.adStateOpen Then TbTransferencia_Total.Close()
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()

            ' Runs only if every Close above succeeded; an exception from any of them jumps to the
            ' catch and skips Libera_Form.
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every toolbar button sends its shortcut key, so mouse and keyboard share this one path.
    ''' </summary>
    Private Sub frm_Materiais_Almoxarifado_Transferencias_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Any key combined with Shift is ignored, so Shift plus a command key does nothing
            ' here.
            If e.Shift Then Exit Sub

            ' KeyCode is compared with the Cd_ key constants; a key that matches no case falls
            ' through with no action.
            Select Case e.KeyCode
                Case Cd_Novo
                    ' Novo(0) may first offer to save a loaded record that is being edited. Focus
                    ' moves to ed_Filial only when that box is enabled.
                    Call Novo(0)
                    If ed_Filial.Enabled Then ed_Filial.Focus()

                Case Cd_Salvar
                    Call Gravar(0)

                Case Cd_Pesquisar
                    ' Before searching, the user is offered a save when three things hold: the
                    ' permission row allows X_ALTERAR, btn_Editar is disabled and a transfer code
                    ' is loaded. Declining clears every error on the provider so the check below
                    ' does not block the search.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False AndAlso IsNumeric(lbl_Cod.Text) Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        Else
                            frm_Principal.ErrorProvider.Clear()
                        End If
                    End If

                    ' Stops when errors remain, for example after Gravar rejected a field, so the
                    ' form keeps its unsaved data rather than loading another record.
                    If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                    frm_Nome = Me.Name
                    ' Zeroed before the search form opens. Localizar exits at once on 0, so a
                    ' record loads only if Codigo_Pesquisado is nonzero when Centra_Pesquisa
                    ' returns.
                    Codigo_Pesquisado = 0
                    Call Centra_Pesquisa(frm_PesqMateriais_Almoxarifado_Transferencias, "frm_Materiais_Almoxarifado_Transferencias", False, False)
                    Call Localizar()

                Case Cd_Imprimir
                    Call Relatorio()

                Case Cd_Editar
                    Call Alterar()

                Case Cd_Excluir
                    Call Excluir()

                Case Cd_Cancelar
                    Call Cancelar()

                Case Cd_InfoTab
                    Call Informacao_Tabelas(Me, "TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS", "SEL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS")

                Case Cd_Sair
                    ' Closing raises FormClosed above, which closes the recordsets and calls
                    ' Libera_Form.
                    Me.Close()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Almoxarifado_Transferencias_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rotina de ToolStrip"

    ''' <summary>
    ''' The key description from Busca_Descricao_Tecla is wrapped in braces, the SendKeys syntax for
    ''' named keys. SendKeys.Send throws ArgumentException for a name it does not recognise, and
    ''' that error lands in Trata_Erros.
    ''' </summary>
    Private Sub Envia_Tecla(ByVal Cd_Tecla As Integer)
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Tecla) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Call Envia_Tecla(Cd_Novo)
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Call Envia_Tecla(Cd_Editar)
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Call Envia_Tecla(Cd_Excluir)
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        ' frm_Chamou is set only on the mouse path; a search started from the keyboard keeps
        ' whatever frm_Chamou already held.
        frm_Chamou = Me.Name
        Call Envia_Tecla(Cd_Pesquisar)
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Call Envia_Tecla(Cd_Salvar)
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Call Envia_Tecla(Cd_Cancelar)
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Call Envia_Tecla(Cd_Ajuda)
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Call Envia_Tecla(Cd_InfoTab)
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Call Envia_Tecla(Cd_Sair)
    End Sub

    ''' <summary>The serial numbers of the item in the boxes; the screen reads this form's header and item.</summary>
    Private Sub btn_Numero_Serie_Click(sender As Object, e As EventArgs) Handles btn_Numero_Serie.Click
        Try
            ' Without a numeric product there is no item to attach serial numbers to.
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub

            ' A transfer that has no code yet, or whose Editar button is off, is saved first.
            ' Gravar also writes the item boxes when they are complete, so the item exists before
            ' the serial screen opens. If lbl_Cod is still not numeric afterwards, the save failed
            ' and the screen is not opened.
            If Not IsNumeric(lbl_Cod.Text) OrElse btn_Editar.Enabled = False Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            End If

            frm_Nome = Me.Name
            Call Centra_Detalhamento(frm_Transferencia_Almoxarifado_Numero_Serie, 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Cabeçalho"

    Private Sub txt_DtTransferencia_GotFocus(sender As Object, e As EventArgs) Handles txt_DtTransferencia.GotFocus
        Call ComFocus(Me, txt_DtTransferencia, "Data da Transferência.", 0)
    End Sub

    Private Sub txt_DtTransferencia_LostFocus(sender As Object, e As EventArgs) Handles txt_DtTransferencia.LostFocus
        Call SemFocus(Me, txt_DtTransferencia, 1)
    End Sub

    Private Sub txt_DtTransferencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtTransferencia.KeyPress
        ' The typed character is replaced by the character code Numeros returns for it. The other
        ' code boxes below use the same filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtTransferencia_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtTransferencia.Validating
        Try
            ' Skips validation when the text equals txt_DescCampo. Localizar and Localizar_Itens
            ' set that value to the active control's text after loading, so an untouched loaded
            ' value is not checked again.
            If txt_DtTransferencia.Text = txt_DescCampo Then Exit Sub

            ' An empty date sets the error without cancelling, so focus may leave the box. The
            ' error left on the provider is what later blocks Gravar and the search.
            If Trim(txt_DtTransferencia.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtTransferencia, "A Data da Transferência é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' When Format_Data returns False, e.Cancel keeps focus in the box and no message is
            ' set here. On success, the empty-message call is the same one other handlers use
            ' after a passing check.
            If Format_Data(txt_DtTransferencia, txt_DtTransferencia.Text) = False Then
                e.Cancel = True
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtTransferencia, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Itens"

    Private Sub txt_Almoxarifado_Entrada_Validating(sender As Object, e As CancelEventArgs) Handles txt_Almoxarifado_Entrada.Validating
        Try
            ' For the entrance warehouse a non-numeric code is always an error, unlike
            ' Valida_Codigo where that depends on a flag. Focus is not held, and this early exit
            ' skips the serial-button refresh at the end.
            If Not IsNumeric(txt_Almoxarifado_Entrada.Text) Then
                lbl_Almoxarifado_Entrada.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado_Entrada, "Obrigatório informar código do almoxarifado de entrada", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' DoEvents lets the status bar repaint before the blocking query runs.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado - Entrada."
            Call Application.DoEvents()

            ' The warehouse must belong to the session's Codigo_Empresa and Codigo_Filial, not to
            ' the branch typed in ed_Filial.
            Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = ? AND (CD_EMPRESA = ?) AND (CD_FILIAL = ?)",
                                                             CLng(txt_Almoxarifado_Entrada.Text), CLng(Codigo_Empresa), CLng(Codigo_Filial))
            ' Checks run in order. An unknown code holds focus. A warehouse the user may not
            ' access gets the same message, does not hold focus and clears the description. A code
            ' equal to the exit warehouse keeps the description but leaves the error set. Only
            ' when all checks pass is the error cleared.
            If Descricao Is Nothing Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado_Entrada, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            ElseIf Not New Mivorio.Empresarial.Negocios.Usuarios.UsuarioServico(CInt(Codigo_Usuario)).ValidarPermissaoAlmoxarifado(CInt(txt_Almoxarifado_Entrada.Text)) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado_Entrada, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                lbl_Almoxarifado_Entrada.Text = ""
            ElseIf txt_Almoxarifado_Entrada.Text = txt_Almoxarifado_Saida.Text Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado_Entrada, "O Almoxarifado de Entrada deve ser diferente do de Saída.", ErrorIconAlignment.MiddleLeft)
                lbl_Almoxarifado_Entrada.Text = Descricao
            Else
                lbl_Almoxarifado_Entrada.Text = Descricao
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado_Entrada, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' The serial button depends on product and both warehouses, so it is re-evaluated
            ' after the entrance warehouse changes.
            Call ValidarHabilitacaoBotaoNumeroSerie()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Enter on the quantity records the item with the header and leaves the boxes ready for the next one.</summary>
    Private Sub txt_NrQuantidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrQuantidade.KeyDown
        Try
            ' Only Enter is handled, and only with a numeric quantity and product; every other key
            ' passes through normally.
            If e.KeyCode <> Keys.Enter Then Exit Sub
            If Not IsNumeric(txt_NrQuantidade.Text) OrElse Not IsNumeric(txt_Produto.Text) Then Exit Sub

            ' Suppressing the key stops Enter from also producing a KeyPress event, so no other
            ' Enter handling runs.
            e.SuppressKeyPress = True

            ' Gravar saves the header and, when the quantity is above zero and both warehouses are
            ' numeric, the item too; it then reloads the record. If lbl_Cod is still not numeric
            ' afterwards, the save failed and the typed item is kept.
            Call Gravar(0)
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            Call Controla_Botoes(3)
            ' Novo_Itens clears the product, quantity and lot boxes but not the warehouse boxes,
            ' so the next item between the same warehouses needs only a product and a quantity.
            Call Novo_Itens(0)
            If txt_Produto.Enabled Then txt_Produto.Focus()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Lote.KeyDown
        ' The Cd_Campo_Pesq key opens the lot search as if btn_Lote had been clicked; the
        ' KeyEventArgs is passed on as its EventArgs.
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Lote_Click(sender, e)
    End Sub

    Private Sub txt_Lote_Validating(sender As Object, e As CancelEventArgs) Handles txt_Lote.Validating
        Try
            ' The lot is optional. Non-numeric text clears the description and any error, and only
            ' an unknown numeric code is reported, with focus held.
            If txt_Lote.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Lote.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                Application.DoEvents()

                Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_LOTE FROM DBO.SEL_LOTES WHERE CD_LOTE = ?", CLng(txt_Lote.Text))
                If Descricao Is Nothing Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                    Exit Sub
                End If
                lbl_Lote.Text = Descricao
            Else
                lbl_Lote.Text = ""
            End If

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Lote_Click(sender As Object, e As EventArgs) Handles btn_Lote.Click
        Try
            ' The lot search opens only once a numeric product has been entered.
            If IsNumeric(txt_Produto.Text) = False Then Exit Sub

            frm_Nome = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_Lote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Lote.LinkClicked
        ' frm_Nome and frm_Chamou record the origin of the call before the lot registration form
        ' opens modally. Codigo_Pesquisado takes the lot code only when the box is numeric;
        ' otherwise it keeps its previous value.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Lote.Text) Then Codigo_Pesquisado = txt_Lote.Text

        ' Copies any error text currently shown on the lot box into txt_Provider before the lot
        ' form opens.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Lote))

        CentraMDIFilho_Modal(frm_Lotes)
    End Sub

#End Region

#Region "Dados Controlados"

    ''' <summary>
    ''' A code is looked up (Sql takes it as its one '?'); an empty box is an error only when the
    ''' billing configuration makes the field required.
    ''' </summary>
    Private Sub Valida_Codigo(ByVal Campo As TextBox, ByVal Rotulo As Label, ByVal Ds_Campo As String, ByVal Sql As String,
                              ByVal X_Obrigatorio As Boolean, ByVal e As CancelEventArgs)
        Try
            ' Skips when the text equals txt_DescCampo, except when both are empty. An empty
            ' required box is therefore still reported even if it was empty on entry.
            If Campo.Text = txt_DescCampo AndAlso Campo.Text <> "" Then Exit Sub

            ' For a non-numeric code the description is cleared. A message is set only when
            ' X_Obrigatorio is true; otherwise the empty-message call matches the one used after a
            ' passing check. Focus is never held on this path.
            If Not IsNumeric(Campo.Text) Then
                Rotulo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Campo, If(X_Obrigatorio, "Código do " & Ds_Campo & " é Obrigatório.", ""), ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando " & Ds_Campo & "."
            Application.DoEvents()

            ' The code is passed as a Long to the single '?' in Sql. A missing row holds focus and
            ' leaves Rotulo showing its previous description.
            Dim Descricao As Object = Busca_Valor_Parametros(Sql, CLng(Campo.Text))
            If Descricao Is Nothing Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Campo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                Rotulo.Text = Descricao
                Call Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Acesso_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Acesso.GotFocus
        Call ComFocus(Me, txt_Tipo_Acesso, "Código do Tipo de Acesso.", 1)
    End Sub

    Private Sub txt_Tipo_Acesso_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Acesso.LostFocus
        Call SemFocus(Me, txt_Tipo_Acesso, 1)
    End Sub

    Private Sub txt_Tipo_Acesso_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo_Acesso.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_Acesso_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo_Acesso.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Tipo_Acesso_Click(sender, e)
    End Sub

    Private Sub txt_Tipo_Acesso_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tipo_Acesso.Validating
        Call Valida_Codigo(txt_Tipo_Acesso, lbl_Tipo_Acesso, "Tipo de Acesso", "SELECT DS_TIPO_ACESSO FROM DBO.TBL_TIPO_ACESSOS WHERE CD_TIPO_ACESSO = ?", X_Obrigatorio_Tipo_Acesso, e)
    End Sub

    Private Sub btn_Tipo_Acesso_Click(sender As Object, e As EventArgs) Handles btn_Tipo_Acesso.Click
        Try
            ' Each lookup sets frm_Nome to this form's name plus its own suffix before opening the
            ' search form; the other suffixes used are _Finalidade_Saida, _Tecnico and
            ' _Almoxarifado_Entrada.
            frm_Nome = Me.Name & "_Tipo_Acesso"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_TipoAcesso", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Finalidade_Saida_GotFocus(sender As Object, e As EventArgs) Handles txt_Finalidade_Saida.GotFocus
        Call ComFocus(Me, txt_Finalidade_Saida, "Código da Finalidade de Saída.", 1)
    End Sub

    Private Sub txt_Finalidade_Saida_LostFocus(sender As Object, e As EventArgs) Handles txt_Finalidade_Saida.LostFocus
        Call SemFocus(Me, txt_Finalidade_Saida, 1)
    End Sub

    Private Sub txt_Finalidade_Saida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Finalidade_Saida.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Finalidade_Saida_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Finalidade_Saida.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Finalidade_Saida_Click(sender, e)
    End Sub

    Private Sub txt_Finalidade_Saida_Validating(sender As Object, e As CancelEventArgs) Handles txt_Finalidade_Saida.Validating
        Call Valida_Codigo(txt_Finalidade_Saida, lbl_Finalidade_Saida, "Finalidade de Saída", "SELECT DS_FINALIDADE_SAIDA FROM DBO.TBL_FINALIDADE_SAIDA WHERE CD_FINALIDADE_SAIDA = ?", X_Obrigatorio_Finalidade_Saida, e)
    End Sub

    Private Sub btn_Finalidade_Saida_Click(sender As Object, e As EventArgs) Handles btn_Finalidade_Saida.Click
        Try
            frm_Nome = Me.Name & "_Finalidade_Saida"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_FinalidadeSaida", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tecnico_GotFocus(sender As Object, e As EventArgs) Handles txt_Tecnico.GotFocus
        Call ComFocus(Me, txt_Tecnico, "Código do Técnico.", 1)
    End Sub

    Private Sub txt_Tecnico_LostFocus(sender As Object, e As EventArgs) Handles txt_Tecnico.LostFocus
        Call SemFocus(Me, txt_Tecnico, 1)
    End Sub

    Private Sub txt_Tecnico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tecnico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tecnico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tecnico.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Tecnico_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Get_Filtro_Entidade_Filial(Me) is concatenated straight after "X_FUNCIONARIO = 1". Whatever
    ''' it returns must therefore be valid SQL at that point, such as an empty string or a clause
    ''' starting with AND.
    ''' </summary>
    Private Sub txt_Tecnico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tecnico.Validating
        ' Only entities flagged as employees are technicians.
        Call Valida_Codigo(txt_Tecnico, lbl_Tecnico, "Técnico", "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ? AND X_FUNCIONARIO = 1" & Get_Filtro_Entidade_Filial(Me), X_Obrigatorio_Tecnico, e)
    End Sub

    Private Sub btn_Tecnico_Click(sender As Object, e As EventArgs) Handles btn_Tecnico.Click
        Try
            frm_Nome = Me.Name & "_Tecnico"
            Call Centra_Pesquisa(frm_PesqEntidades, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Protocolo_ISP_Validating(sender As Object, e As CancelEventArgs) Handles txt_Protocolo_ISP.Validating
        Try
            ' The protocol is only tested for blank text when X_Obrigatorio_Protocolo_ISP is set;
            ' it is never looked up and never holds focus.
            If X_Obrigatorio_Protocolo_ISP AndAlso Trim(txt_Protocolo_ISP.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Protocolo_ISP, "O Protocolo ISP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Protocolo_ISP, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
