' Code-behind for a Windows Forms record editor over the TBL_EMPRESAS_FILIAIS table, kept in ADO
' recordsets on an open database connection. Every action runs through the form's KeyDown handler:
' toolbar buttons only send the matching shortcut key, so mouse and keyboard reach New, Save,
' Search, Edit, Delete, Cancel and Close along one path. The Load handler must run first, because
' it fills the permission recordset TbPermissoes, binds TbFilial to the connection and then starts
' a blank record. The closing handlers and the search shortcut read TbPermissoes, and they read
' btn_Editar being disabled as the sign that a record is being added or edited. Field validators
' report problems through the main form's shared ErrorProvider, and that provider's state later
' decides whether closing or searching may go ahead.
Imports System.Runtime.InteropServices
Imports Mivorio.FormBase
Imports Mivorio.Empresarial.Repositorio
Imports Ninject
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Design.ViewModels
Imports AutoMapper
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Repositorio.Contabilidade
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Filial
    Inherits System.Windows.Forms.Form

#Region "Verifica ADO"

    ''' <summary>
    ''' Reads one column of the current row and reports whether it holds DBNull. A missing column
    ''' raises a COMException, which is shown to the user together with the table name taken from
    ''' the recordset's SQL. The function then returns True, so callers treat a missing column the
    ''' same as a null one.
    ''' </summary>
    Private Function IsColunaNula(tabela As ADODB.Recordset, nomeColuna As String) As Boolean
        Try
            Return IsDBNull(tabela.Fields.Item(nomeColuna).Value)
        Catch ex As COMException
            MsgBoxInformation($"A coluna '{nomeColuna}' não existe na tabela '{ExtrairNomeTabela(tabela.Source)}'.{ControlChars.CrLf}Verifique!")
            Return True
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Takes the first token after FROM in the recordset's source SQL, matched without regard to
    ''' case. For example, "SELECT A FROM DBO.TBL_X WHERE B = 1" yields "DBO.TBL_X". When there is
    ''' no FROM, the failed match's group value is an empty string, and the same empty string is
    ''' returned if reading the source throws.
    ''' </summary>
    Private Function ExtrairNomeTabela(source As Object) As Object
        Try
            ' Procurar por padrões que indicam a tabela
            Dim match = System.Text.RegularExpressions.Regex.Match(source.ToString(), "FROM\s+([^\s]+)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Return match.Groups(1).Value
        Catch ex As Exception
            Return ""
        End Try
    End Function

#End Region

#Region "Novo Registro"
    ''' <summary>
    ''' Resets the form to a blank new record. Comando 0 is the interactive path: it is skipped
    ''' entirely while btn_Novo is disabled, and it offers to save a record still in add or edit
    ''' mode. Comando 2 closes TbFilial instead. Any other value goes straight to the reset.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' Lets the status text paint before the rest of the reset runs.
            Application.DoEvents()

            If Comando = 0 Then
                'Nao deixa limpar o form
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If
                'Verifica se esta em Modo de Novo Registro 
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If
            ' State 1 is an open recordset, and closing it drops the previously loaded row before
            ' the fields are cleared.
            If Comando = 2 Then
                If TbFilial.State = 1 Then
                    TbFilial.Close()
                End If
            End If

            ' Clears the controls first, then puts the buttons into the new-record state, then
            ' applies the per-field rules that follow.
            Call Type_Cast(Me)

            Call Controla_Botoes(1)

            ' The four warehouse controls are usable only when X_Controle_por_Almoxarifado equals
            ' 1. Any other value disables them.
            If X_Controle_por_Almoxarifado = 1 Then
                txt_Almoxarifado.Enabled = True
                lbl_Almoxarifado.Enabled = True
                btn_Almoxarifado.Enabled = True
                lab_Almoxarifado.Enabled = True
            Else
                txt_Almoxarifado.Enabled = False
                lbl_Almoxarifado.Enabled = False
                btn_Almoxarifado.Enabled = False
                lab_Almoxarifado.Enabled = False
            End If

            ' The integer 1 becomes the text "1" through implicit conversion, so every new record
            ' starts with branch 1 and company 1 in these two fields.
            Me.txt_Filial_Mivorio.Text = 1
            Me.txt_Empresa_Mivorio.Text = 1

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Verifica Entidade"
    ''' <summary>
    ''' Returns True when a row in TBL_EMPRESAS_FILIAIS already uses the entity typed in
    ''' txt_Entidade. In that case it also puts the message on the field's ErrorProvider. If the
    ''' query throws, the error is reported, the function's default value False is returned, and the
    ''' recordset is still closed in Finally.
    ''' </summary>
    Private Function Verifica_Entidade_Filial() As Boolean
        Dim Tb As New ADODB.Recordset
        Try
            Dim Sql As String
            With Tb
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is a client-side cursor, which gives RecordCount the real number of rows that
                ' the check below depends on.
                .CursorLocation = 3
            End With

            ' CDec followed by InvariantCulture formatting always writes a dot as the decimal
            ' separator in the SQL. For example, "15" becomes "15" under any regional setting.
            ' Text that is not numeric makes CDec throw, and that sends control to the Catch.
            Sql = "SELECT CD_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_ENTIDADE = " & CDec(Me.txt_Entidade.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Tb, Sql)

            Sql = ""
            If Tb.RecordCount > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "Já Existe Filial vinculada a esta Entidade.", ErrorIconAlignment.MiddleLeft)
                Verifica_Entidade_Filial = True
                Exit Function
            End If

            Verifica_Entidade_Filial = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        Finally
            Call Fechar_Recordset(Tb)
        End Try
    End Function
#End Region

#Region "Form"
    ''' <summary>
    ''' Closes each recordset only when it is open, because Close on a closed ADO recordset raises
    ''' an error. It then releases both recordsets and hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Filial_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbFilial.State = 1 Then
                TbFilial.Close()
            End If
            TbFilial = Nothing
            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The unsaved-changes prompt appears only for users with alter permission. Users without it
    ''' close the form without any prompt or ErrorProvider check.
    ''' </summary>
    Private Sub frm_Filial_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes!X_Alterar = True Then
                'Se estiver ADD ou EDIT
                If btn_Editar.Enabled = False Then
                    ' The default button is Cancel, so pressing Enter keeps the form open. Yes
                    ' saves first. No clears the ErrorProvider so that the check below no longer
                    ' blocks the close.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Gravar(0)
                        Case vbNo

                            frm_Principal.ErrorProvider.Clear()
                            ' This compares the close reason with MdiFormClosing and then tests
                            ' the result against True. When the MDI parent is shutting down, the
                            ' form is disposed right away without saving.
                            If e.CloseReason = CloseReason.MdiFormClosing = True Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                'Aciona Verificação do ErrorProvider para cancelar o fechamento do Form.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher that each toolbar button also reaches through SendKeys. A shortcut acts
    ''' only when Shift is not held, and e.Handled stays False so the key is not consumed.
    ''' </summary>
    Private Sub frm_Filial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            'NOVO REGISTRO
            If e.KeyCode = cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txt_Codigo.Enabled = True Then
                    txt_Codigo.Focus()
                End If

                'EDITANDO
            ElseIf e.KeyCode = cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)

                'PESQUISANDO
            ElseIf e.KeyCode = cd_Pesquisar And e.Shift = False Then
                e.Handled = False

                'SO EFETUA QUERY QUANDO ESTIVER PERMITIDO ALTERAR
                If TbPermissoes!X_ALTERAR = True Then
                    If btn_Editar.Enabled = False Then
                        'Caso já tenha efetuado uma pesquisa, pergunto se deseja 
                        'salvar as alterações feitas no registro atual.
                        If Verifica_Localizar(txt_Codigo.Text, "TBL_EMPRESAS_FILIAIS", "CD_FILIAL", 0) Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Any remaining field error stops the search before the search form opens, so an
                ' invalid record is never silently replaced by the search result.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Exit Sub
                End If

                ' frm_Nome records this form as the caller before the search window opens.
                ' Localizar then loads the record that was picked.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
                Call Localizar()

            ElseIf e.KeyCode = cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()

            ElseIf e.KeyCode = cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()

            ElseIf e.KeyCode = cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()

            ElseIf e.KeyCode = cd_Cancelar And e.Shift = False Then
                e.Handled = False

                ' The code box takes focus before Cancelar runs.
                If txt_Codigo.Enabled = True Then
                    txt_Codigo.Focus()
                End If

                Call Cancelar()

            ElseIf e.KeyCode = cd_InfoTab And e.Shift = False Then
                e.Handled = False

                Call Informacao_Tabelas(Me, "TBL_EMPRESAS_FILIAIS", "SEL_EMPRESAS_FILIAIS")

            ElseIf e.KeyCode = cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Filial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order of steps matters. Permissions load first, because the closing and search code
    ''' reads TbPermissoes. TbFilial gets its connection and client cursor before any lookup, and
    ''' the blank record is started last.
    ''' </summary>
    Private Sub frm_Filial_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            TbFilial.ActiveConnection = ConexaoBd.CnBanco
            TbFilial.CursorLocation = 3

            ' Builds the accounting lookup from a BancoContexto resolved through the Ninject
            ' kernel.
            _contabilidadeRepositorio = New BuscaContabilidade(IoC.Kernel.Get(Of BancoContexto)())
            Dim retorno = New DataSet
            retorno = Get_Configuracoes_Financeiras()
            ' Only the first row of the first returned table is read. When the configuration query
            ' returns nothing, X_Gerar_Multa_Separado keeps whatever value it already had.
            If retorno.Tables.Count > 0 AndAlso retorno.Tables(0).Rows.Count > 0 Then
                X_Gerar_Multa_Separado = retorno.Tables(0).Rows(0)("X_CONTABLIZA_MULTA_SEPARADO_BAIXA").ToString
            End If

            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides 20 controls at once: 5 each for the receivable and payable penalty account
    ''' and history fields, all driven by the single X_Gerar_Multa_Separado flag. Any error while
    ''' doing so is ignored, so a failure leaves the visibility partly applied.
    ''' </summary>
    Private Sub Verifica_Configuracao_Multa()
        Try
            Me.lab_Conta_CTB_Multa_Rec.Visible = X_Gerar_Multa_Separado
            Me.lbl_Conta_CTB_Multa_Rec.Visible = X_Gerar_Multa_Separado
            Me.btn_Conta_CTB_Multa_Rec.Visible = X_Gerar_Multa_Separado
            Me.txt_Conta_CTB_Multa_Rec.Visible = X_Gerar_Multa_Separado
            Me.pnl_Conta_CTB_Multa_Rec.Visible = X_Gerar_Multa_Separado

            Me.lab_Conta_CTB_Multa_Pag.Visible = X_Gerar_Multa_Separado
            Me.lbl_Conta_CTB_Multa_Pag.Visible = X_Gerar_Multa_Separado
            Me.btn_Conta_CTB_Multa_Pag.Visible = X_Gerar_Multa_Separado
            Me.txt_Conta_CTB_Multa_Pag.Visible = X_Gerar_Multa_Separado
            Me.pnl_Conta_CTB_Multa_Pag.Visible = X_Gerar_Multa_Separado

            Me.txt_Historico_Multa_Rec.Visible = X_Gerar_Multa_Separado
            Me.lbl_Historico_Multa_Rec.Visible = X_Gerar_Multa_Separado
            Me.btn_Historico_Multa_Rec.Visible = X_Gerar_Multa_Separado
            Me.lab_Historico_Multa_Rec.Visible = X_Gerar_Multa_Separado
            Me.pnl_Historico_Multa_Rec.Visible = X_Gerar_Multa_Separado

            Me.txt_Historico_Multa_Pag.Visible = X_Gerar_Multa_Separado
            Me.lbl_Historico_Multa_Pag.Visible = X_Gerar_Multa_Separado
            Me.btn_Historico_Multa_Pag.Visible = X_Gerar_Multa_Separado
            Me.lab_Historico_Multa_Pag.Visible = X_Gerar_Multa_Separado
            Me.pnl_Historico_Multa_Pag.Visible = X_Gerar_Multa_Separado
        Catch
        End Try
    End Sub

#End Region

#Region "Filial"
    ''' <summary>
    ''' Shows the field's hint text while the branch name has focus. The LostFocus handler below
    ''' restores the unfocused look.
    ''' </summary>
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Nome da Filial.", 0)
    End Sub
    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub
    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each typed character passes through Letras before it reaches the box.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' A name that is blank or only spaces keeps focus in the box and shows the required-field
    ''' error. Any other value clears the error by setting an empty message.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            If Trim(txt_Filial.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "O Nome da Filial, é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botões de Comando"

    ''' <summary>
    ''' Each toolbar button sends the keystroke configured for its action, named by
    ''' Busca_Descricao_Tecla and wrapped in braces, so its work is done by the form's KeyDown
    ''' handler rather than here.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set before the keystroke is sent, so it already names this form when
            ' the search handler runs.
            frm_Chamou = Name
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Runs after Load has started a blank record. When another screen opened this form with
    ''' frm_Nome set to "CHAMOU_CADASTRO" and a positive Codigo_Pesquisado, that record is loaded
    ''' straight away.
    ''' </summary>
    Private Sub frm_Filial_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            'Verifica se foi pesquisado algum registro vindo de outro cadastro.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub


#Region "Entidade"

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub
    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub
    Private Sub txt_Entidade_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' The typed character is converted to its code, filtered by Numeros and converted back, so
        ' only what Numeros returns reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' The search key configured in cd_Campo_Pesq opens the entity search, the same as
            ' clicking the button.
            If e.KeyCode = cd_Campo_Pesq Then
                Call btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the entity code in two steps: first that no branch already uses it, then that it
    ''' exists in TBL_ENTIDADES. Either failure cancels validation, which keeps focus in the box.
    ''' When the text equals txt_DescCampo, nothing is checked.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating

        Try
            If txt_Entidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()
                Dim TbEntidade As New ADODB.Recordset
                With TbEntidade
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                Dim Sql As String
                ' The duplicate-link check runs before the entity lookup. A code that is already
                ' linked is rejected even if it exists, and the entity name label keeps its
                ' previous text.
                If Verifica_Entidade_Filial() Then
                    e.Cancel = True
                    Exit Sub
                End If
                Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & CDec(Me.txt_Entidade.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbEntidade, Sql)

                Sql = ""
                ' With a client cursor, a RecordCount of 0 means the code matched no entity. In
                ' that case the label keeps its old text and focus stays in the field.
                If TbEntidade.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    Me.lbl_Entidade.Text = TbEntidade.Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbEntidade.Close()
                TbEntidade = Nothing
            Else
                Me.lbl_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set to this form before the entity search opens, the same caller marker the
    ''' KeyDown search path sets.
    ''' </summary>
    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Empresa"

    ''' <summary>
    ''' Shows the company code hint on focus. LostFocus restores the unfocused look, in the same way
    ''' as the other fields.
    ''' </summary>
    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub
    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        Call SemFocus(Me, txt_Empresa, 1)
    End Sub

#End Region

End Class
