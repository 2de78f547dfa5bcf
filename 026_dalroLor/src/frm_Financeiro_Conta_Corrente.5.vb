' Handles the record lifecycle of a bank current-account form: copying the loaded account, closing
' with an unsaved-changes prompt, keyboard commands, start-up and field validation. Most toolbar
' buttons do not act directly; they send their configured key with SendKeys, and the form's
' KeyDown handler runs the action, so a click and its shortcut share one path. The handlers share
' the permission recordset TbPermissoes, the main form's ErrorProvider, the label lbl_Cod and the
' globals frm_Nome and Codigo_Pesquisado. Load must run first, because it fills TbPermissoes,
' binds TbUnidade and starts a blank record, and FormClosing and KeyDown read that permission row.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports dalroLor.Procedures
Imports dalroLor.ConexaoBd
Imports Ninject
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Financeiro_Conta_Corrente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Duplicates the loaded account on the server with one INSERT ... SELECT keyed on lbl_Cod.
    ''' Every listed column is copied except the two user codes, which become Codigo_Usuario, and
    ''' the two dates, which become GETDATE(). CD_CONTA_CORRENTE is not in the column list, so the
    ''' database assigns the new key. For example, with account 15 loaded, row 15 is copied and the
    ''' form then reloads and shows the new row.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try
            ' lbl_Cod holds a number only once a record is loaded; empty or non-numeric text stops
            ' here before any SQL is built.
            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            ' DoEvents lets the status bar repaint before the blocking Execute call.
            System.Windows.Forms.Application.DoEvents()

            With CnBanco
                Dim SQL As String
                SQL = "INSERT INTO " & _
                      "DBO.TBL_FINANCEIRO_CONTA_CORRENTE " & _
                      "(CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_BACEN, CD_CONTA_CTB, CD_TIPO, " & _
                      "    CD_USUARIO,             CD_USUARIOAT,       DS_CONTA_CORRENTE, DS_TEXTO_BOLETO, DT_CADASTRO, DT_ATUALIZACAO, NR_AGENCIA, NR_AGENCIA_DV, NR_CONTACORRENTE, NR_CONTACORRENTE_DV, PR_MULTA_BOLETO, PR_JUROS_BOLETO, PR_DESC_BOLETO, VL_ACREC_BOLETO, VL_LIMITE, VL_SALDO_INDICE, VL_SALDO, X_ATIVO, X_GERA_MOV, X_EXIBE_FLUXO_CAIXA, DS_RELATORIO, X_TRANSITORIA, X_CONTA_ADIANTAMENTO, X_CONTA_ADIANTAMENTO_CLIENTE, X_EXIBIR_TODAS_FILIAIS, NR_DIAS_DESCONTO_BOLETO, NR_REDE_TEF, NR_CONVENIO_DDA, X_CONTA_DDA, CD_ENTIDADE_FINANCEIRA)" & _
                      "SELECT " & _
                      "                                        CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_BACEN, CD_CONTA_CTB, CD_TIPO, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DS_CONTA_CORRENTE, DS_TEXTO_BOLETO, GETDATE(),   GETDATE(),      NR_AGENCIA, NR_AGENCIA_DV, NR_CONTACORRENTE, NR_CONTACORRENTE_DV, PR_MULTA_BOLETO, PR_JUROS_BOLETO, PR_DESC_BOLETO, VL_ACREC_BOLETO, VL_LIMITE, VL_SALDO_INDICE, VL_SALDO, X_ATIVO, X_GERA_MOV, X_EXIBE_FLUXO_CAIXA, DS_RELATORIO, X_TRANSITORIA, X_CONTA_ADIANTAMENTO, X_CONTA_ADIANTAMENTO_CLIENTE, X_EXIBIR_TODAS_FILIAIS, NR_DIAS_DESCONTO_BOLETO, NR_REDE_TEF, NR_CONVENIO_DDA, X_CONTA_DDA, CD_ENTIDADE_FINANCEIRA FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE " & _
                      "WHERE (CD_CONTA_CORRENTE = " & lbl_Cod.Text & ")"
                .Execute(SQL)
            End With
            ' The new key is read right after the insert and stored in Codigo_Pesquisado. This is
            ' the same global that Shown checks before it calls Localizar, so it must be set
            ' before the reload below.
            Codigo_Pesquisado = Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE")
            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Releases the form's ADO recordsets. State 1 is the open state, and Close is called only then
    ''' so a recordset that is already closed is not closed again; both references are then set to
    ''' Nothing before Libera_Form.
    ''' </summary>
    Private Sub frm_Financeiro_Conta_Corrente_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbUnidade.State = 1 Then
                TbUnidade.Close()
            End If
            TbUnidade = Nothing
            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Financeiro_Conta_Corrente_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only users whose permission row allows changes (X_Alterar) are prompted. For
            ' everyone else, the close is neither questioned nor blocked here.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' A disabled Editar button is taken as the sign that a record is being edited and
                ' not yet saved.
                If btn_Editar.Enabled = False Then
                    ' vbDefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open rather than saving or discarding.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            ' Discarding clears the error icons first, so the ErrorProvider check
                            ' below lets the close go ahead.
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' Runs after any answer, and also when nothing was being edited. If Gravar left a
                ' validation error on the form, the close is cancelled; after "No" the errors were
                ' just cleared, so the form closes.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Central command dispatcher. Each Cd_* value is a configurable key code compared with
    ''' e.KeyCode, and only presses without Shift count. Each branch runs one action and exits, so
    ''' at most one command runs per key press. Buttons reach this handler through SendKeys.
    ''' </summary>
    Private Sub frm_Financeiro_Conta_Corrente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If CInt(e.KeyCode) = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txt_Codigo.Enabled Then
                    txt_Codigo.Focus()
                End If
                Exit Sub
            End If
            If CInt(e.KeyCode) = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If
            If CInt(e.KeyCode) = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' Before the search opens, users allowed to change records are offered a save.
                ' This happens only while editing, and only when Verifica_Localizar finds the code
                ' in lbl_Cod in the table. In that prompt, vbDefaultButton2 makes "No" the
                ' default.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_FINANCEIRO_CONTA_CORRENTE", "CD_CONTA_CORRENTE", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' If any field still shows an error, for example because the save above failed
                ' validation, the search is not opened and the edited record stays on screen.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If
                ' frm_Nome tells the search form which form called it; Localizar then loads
                ' whatever the search left selected.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
                Call Localizar()
                Exit Sub
            End If
            If CInt(e.KeyCode) = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If
            If CInt(e.KeyCode) = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If
            If CInt(e.KeyCode) = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If
            If CInt(e.KeyCode) = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If txt_Codigo.Enabled Then
                    txt_Codigo.Focus()
                End If
                Call Cancelar()
                Exit Sub
            End If
            If CInt(e.KeyCode) = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes both the table name and the SEL_ object name for this entity to the
                ' shared table-information routine.
                Call Informacao_Tabelas(CObj(Me), "TBL_FINANCEIRO_CONTA_CORRENTE", "SEL_FINANCEIRO_CONTA_CORRENTE")
                Exit Sub
            End If
            If CInt(e.KeyCode) = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Financeiro_Conta_Corrente_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form goes through Enter_Tab, whatever control has focus.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The order of these steps matters. The IoC context is fetched first, then the permission row
    ''' is loaded into TbPermissoes, which later handlers read. Menu hints, images, saved settings
    ''' and focus helpers follow. TbUnidade is bound to the shared connection with a client-side
    ''' cursor (3), and Novo(0) leaves the form on a blank record.
    ''' </summary>
    Private Sub frm_Financeiro_Conta_Corrente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            _contexto = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of BancoContexto)()

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(CObj(Me))
            Call Cria_TxtFoco(Me)
            With TbUnidade
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With
            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Conta_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta.GotFocus
        Call ComFocus(Me, txt_Conta, "Nome da Conta Corrente.", 0)
    End Sub

    Private Sub txt_Conta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta.LostFocus
        Call SemFocus(Me, txt_Conta, 1)
    End Sub

    Private Sub txt_Conta_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta.KeyPress
        ' Each typed character is replaced by whatever Letras returns for it; the same filter is
        ' used on txt_Boleto.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Conta_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta.Validating
        Try
            ' When the text equals txt_DescCampo, no check is made and any existing error icon is
            ' left as it is.
            If txt_Conta.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Only sets or clears the error icon; e.Cancel is never set, so focus may leave a
            ' blank name. The error is enforced later through Verifica_ErrorProvider on save,
            ' search or close.
            If Trim(txt_Conta.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta, "O Nome do Sub-Grupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' The braces form SendKeys syntax for a named key. Busca_Descricao_Tecla supplies the
            ' name for the Cd_Novo code, and KeyDown then performs the action. The other button
            ' handlers below follow the same pattern.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set here, before the key is sent; the KeyDown search branch sets
            ' frm_Nome separately.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Financeiro_Conta_Corrente_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' The DDA layout combo starts disabled on every showing, whichever branch runs below.
            cmbLayoutDDA.Enabled = False

            ' frm_Nome selects the start-up mode. "CHAMOU_CADASTRO" with a positive
            ' Codigo_Pesquisado loads that record. The transfers form's name pre-fills a new
            ' account. Any other value leaves the blank record created in Load.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
                Case "frm_Financeiro_Conta_Corrente_Transferencias"
                    ' The name is built from the transfers form's entity label. For example, the
                    ' label "LOJA 1" gives "ADIANTAMENTO DE CLIENTE - LOJA 1". Entity code, entity
                    ' label and the client-advance combo (index 1) are copied as well.
                    txt_Conta.Text = "ADIANTAMENTO DE CLIENTE - " & frm_Financeiro_Conta_Corrente_Transferencias.lbl_Entidade.Text
                    txt_Entidade.Text = frm_Financeiro_Conta_Corrente_Transferencias.txt_Entidade.Text
                    lbl_Entidade.Text = frm_Financeiro_Conta_Corrente_Transferencias.lbl_Entidade.Text
                    cmb_Conta_Adiantamento_Cliente.SelectedIndex = 1

            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Boleto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Boleto.GotFocus
        Call ComFocus(Me, txt_Boleto, "Informações para o boleto bancário.", 1)
    End Sub

    Private Sub txt_Boleto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Boleto.LostFocus
        Call SemFocus(Me, txt_Boleto, 1)
    End Sub

    Private Sub txt_Boleto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Boleto.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' The character code goes through Numeros, and the code it returns is turned back into the
        ' character that is kept.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the branch lookup by calling the button's click handler
            ' directly; the KeyEventArgs is passed as its EventArgs.
            If CInt(e.KeyCode) = Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The checks run in this order. An empty field gets an error and exits without cancelling.
    ''' Text equal to txt_DescCampo is skipped. A numeric code is looked up for the current company.
    ''' Any other text clears the branch label and shows the required-field error.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If txt_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                System.Windows.Forms.Application.DoEvents()
                Dim SQL As String
                Dim Tb1 As New ADODB.Recordset
                With Tb1
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3 ' adUseClient
                    ' The lookup is limited to Codigo_Empresa, so a branch code that exists only
                    ' for another company is treated as not found.
                    SQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    ' The client-side cursor set above makes RecordCount an actual row count in
                    ' ADO, which the zero test below depends on.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb1, SQL)
                    SQL = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        ' An unknown code is the only case here that cancels validation, so focus
                        ' stays in the field. For example, typing 3 when the company has no branch
                        ' 3 keeps the cursor in txt_Filial and shows the error icon.
                        e.Cancel = True
                    Else
                        ' On a match, the branch name is shown next to the code and the error icon
                        ' is cleared.
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is local to this check, so it is closed and released here on
                    ' both the found and not-found paths.
                    .Close()
                End With
                Tb1 = Nothing
            Else
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Uses the same Numeros character filter as the branch code field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' Mirrors the branch field: the lookup key opens the entity search through
            ' btn_Entidade_Click.
            If CInt(e.KeyCode) = Cd_Campo_Pesq Then
                Call btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
