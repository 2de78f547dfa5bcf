' Loads a client record into the form, starts a new record, tidies fields before saving, and
' handles closing and keyboard shortcuts. KeyDown turns shortcut keys into calls to Novo, Gravar,
' Localizar, Alterar, Excluir, Cancelar and the report. Localizar acts only when Codigo_Pesquisado
' is nonzero. It fills the controls from the shared TbClientes recordset and then runs a second
' query for the salesperson's name. TbClientes and TbPermissoes stay open while the form lives and
' are closed in FormClosed, and the closing and search paths read TbPermissoes for the edit
' permission.
Imports ADODB
Imports System.Reflection

Partial Public Class frm_Clientes_Simplificado
    Inherits System.Windows.Forms.Form

#Region "Processa Localizar "
    ''' <summary>
    ''' Fills the form from the record whose code is in Codigo_Pesquisado, then sets the buttons to
    ''' state 4; a value of zero means nothing was picked, so no control is touched.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' Runs before any field is filled, so every value assigned below is applied after it.
            Type_Cast(Me)

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Loading_Inicia(False)

            With TbClientes
                ' State 1 is adStateOpen; the same recordset object must be closed before it can
                ' be reopened with the new query.
                If .State = 1 Then .Close()

                Dim Ds_Sql As String

                ' The filter text is appended right after the closing parenthesis, so it must
                ' begin with its own connector or be empty; for code 15 the clause reads "WHERE
                ' (CD_ENTIDADE = 15)" followed by that text.
                Ds_Sql = "SELECT * " &
                         "FROM DBO.SEL_CLIENTES " &
                         "WHERE (CD_ENTIDADE = " & Codigo_Pesquisado & ")" &
                         Get_Filtro_Entidade_Filial(Me)

                ' No connection argument is passed, so Open uses the connection already set on
                ' TbClientes.
                .Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' Cleared right after the query, so a later call without a new pick exits at the
                ' first check.
                Codigo_Pesquisado = 0
                Ds_Sql = String.Empty

                ' With no matching row the buttons still go to state 4, and X_Localizou is left as
                ' it was.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Exit Sub
                End If

                X_Localizou = True

                ' Numeric and date columns are copied only when they pass IsNumeric or IsDate; a
                ' Null fails both, so the control keeps its earlier text.
                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then txt_Codigo.Text = .Fields("CD_ENTIDADE").Value
                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then lbl_Cod.Text = .Fields("CD_ENTIDADE").Value
                If IsNumeric(.Fields("CD_CIDADE").Value) Then txt_Cidade.Text = .Fields("CD_CIDADE").Value
                If IsNumeric(.Fields("NR_NUMERO").Value) Then txt_Numero.Text = .Fields("NR_NUMERO").Value
                If IsNumeric(.Fields("CD_VENDEDOR").Value) Then txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                If IsNumeric(.Fields("CD_CLASSIFICACAO").Value) Then txt_Classificacao.Text = .Fields("CD_CLASSIFICACAO").Value
                If IsNumeric(.Fields("NR_DIAS_VALIDADE_ORCAMENTO").Value) Then txt_NrDias_Validade_Orcamento.Text = .Fields("NR_DIAS_VALIDADE_ORCAMENTO").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                If IsDate(.Fields("DT_ANIVERSARIO").Value) Then txt_DtAniversario.Text = .Fields("DT_ANIVERSARIO").Value

                ' Text columns are copied only when not Null, with the same effect of leaving the
                ' control unchanged.
                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then txt_Entidade.Text = .Fields("DS_ENTIDADE").Value
                If Not IsDBNull(.Fields("NR_IE").Value) Then txt_IE.Text = .Fields("NR_IE").Value
                If Not IsDBNull(.Fields("NR_CPFCNPJ").Value) Then txt_NrCNPJ.Text = .Fields("NR_CPFCNPJ").Value
                If Not IsDBNull(.Fields("DS_FANTASIA").Value) Then txt_Fantasia.Text = .Fields("DS_FANTASIA").Value

                If Not IsDBNull(.Fields("NR_CEP").Value) Then txt_CEP.Text = .Fields("NR_CEP").Value
                If Not IsDBNull(.Fields("DS_ENDERECO").Value) Then txt_Endereco.Text = .Fields("DS_ENDERECO").Value
                If Not IsDBNull(.Fields("DS_BAIRRO").Value) Then txt_Bairro.Text = .Fields("DS_BAIRRO").Value

                If Not IsDBNull(.Fields("NR_DDD").Value) Then txt_DDD.Text = .Fields("NR_DDD").Value
                If Not IsDBNull(.Fields("NR_DDD_CELULAR").Value) Then txt_DDD_Celular.Text = .Fields("NR_DDD_CELULAR").Value
                If Not IsDBNull(.Fields("NR_TELEFONE").Value) Then txt_Telefone.Text = .Fields("NR_TELEFONE").Value
                If Not IsDBNull(.Fields("NR_CELULAR").Value) Then txt_Celular.Text = .Fields("NR_CELULAR").Value
                If Not IsDBNull(.Fields("DS_EMAIL").Value) Then txt_Email.Text = .Fields("DS_EMAIL").Value
                If Not IsDBNull(.Fields("DS_CONTATO").Value) Then txt_Contato.Text = .Fields("DS_CONTATO").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If Not IsDBNull(.Fields("DS_COMPLEMENTO").Value) Then txt_Complemento.Text = .Fields("DS_COMPLEMENTO").Value
                If Not IsDBNull(.Fields("CD_OPERADORA").Value) Then txt_Operadora_Celular.Text = .Fields("CD_OPERADORA").Value
                ' A Null indicator leaves the combo as it was; a Null foreign flag reads as not foreign.
                If Not IsDBNull(.Fields("NR_INDICADOR_INSC_ESTADUAL").Value) Then cmb_Indicador_Inscricao_Estadual.SelectedIndex = Convert.ToInt32(.Fields("NR_INDICADOR_INSC_ESTADUAL").Value)
                X_ESTRANGEIRA = Not IsDBNull(.Fields("X_ESTRANGEIRA").Value) AndAlso CType(.Fields("X_ESTRANGEIRA").Value, Boolean)

                ' Tests the textbox rather than the column, so a Null vendor in this record still
                ' triggers the lookup if the textbox held a number from before.
                If IsNumeric(txt_Vendedor.Text) Then
                    My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor."
                    Application.DoEvents()
                    Dim TbVendedor As New ADODB.Recordset
                    With TbVendedor

                        .ActiveConnection = CnBanco
                        ' A client-side cursor lets EOF and the field be read right after
                        ' Abrir_RecordSet opens it.
                        .CursorLocation = CursorLocationEnum.adUseClient
                        Ds_Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & txt_Vendedor.Text & ")"
                        Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbVendedor, Ds_Sql)
                        Ds_Sql = String.Empty
                        ' A vendor code with no entity row, or with a Null name, leaves
                        ' lbl_Vendedor unchanged.
                        If Not .EOF AndAlso Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value()
                        .Close()
                        TbVendedor = Nothing

                    End With
                End If

                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_CIDADE").Value) Then lbl_Cidade.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                ' Ds_UF keeps its previous value when the record's state is Null.
                If Not IsDBNull(.Fields("DS_UF").Value) Then Ds_UF = .Fields("DS_UF").Value
                If Not IsDBNull(.Fields("DS_CLASSIFICACAO").Value) Then lbl_Classificacao.Text = .Fields("DS_CLASSIFICACAO").Value
                If Not IsDBNull(.Fields("DS_OPERADORA").Value) Then lbl_Operadora_Celular.Text = .Fields("DS_OPERADORA").Value

            End With

            ' Taken after the fill, so it holds the loaded text of the focused control rather than
            ' the text before the search.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            Controla_Botoes(4)

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' On an error the status bar keeps the last "Aguarde" message, because the "Pronto."
            ' assignment is skipped.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Ação do Botão Novo"
    ''' <summary>
    ''' Comando 0 runs the button checks and offers to save pending edits, and Comando 2 closes
    ''' TbClientes; any other value skips both and only resets the form.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' A disabled Editar button marks an edit in progress; answering No discards it,
                ' because Type_Cast runs next.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then If TbClientes.State = 1 Then TbClientes.Close()

            Type_Cast(Me)

            Controla_Botoes(1)

            ' The default salesperson is filled in only when the user is a salesperson and the
            ' external-vendor option is on.
            If Codigo_Usuario_Vendedor > 0 Then
                If X_Gravar_Cod_Vendedor_Externo_Novo_Cliente Then
                    Busca_Vendedor_Padrao()
                End If
            End If

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Formatacao dos campos antes de gravar "
    ''' <summary>
    ''' Strips thousand and decimal separators from the street number, so "1.234,5" becomes "12345".
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            txt_Numero.Text = Replace(txt_Numero.Text, ",", "")
            txt_Numero.Text = Replace(txt_Numero.Text, ".", "")

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "FormClosed "
    Private Sub frm_Clientes_Simplificado_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Both shared recordsets are closed only when open (state 1), then released before
            ' Libera_Form.
            If TbClientes.State = 1 Then TbClientes.Close()
            TbClientes = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "FormClosing "
    Private Sub frm_Clientes_Simplificado_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The save prompt appears only for users with change permission while an edit is in
            ' progress.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' The style flags combine OkCancel (1), AbortRetryIgnore (2), Question (32)
                    ' and DefaultButton3 (512); 1 Or 2 gives 3, which is YesNoCancel, so the
                    ' buttons are Yes, No and Cancel, with Cancel as the default.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Gravar(0)
                        Case vbNo
                            My.Forms.frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the form is disposed here after No.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If

                ' The close is cancelled whenever Verifica_ErrorProvider returns True, even after
                ' Yes or No were chosen.
                e.Cancel = Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Key Down "
    Private Sub frm_Clientes_Simplificado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' Each shortcut fires only without Shift, and e.Handled stays False so the key keeps
            ' flowing to the focused control.
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False

                Novo(0)
                If txt_Codigo.Enabled Then txt_Codigo.Focus()

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False

                ' Before a search, a user with change permission who is editing a record that
                ' exists is offered a save; answering No clears the error marks.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Verifica_Localizar(lbl_Cod.Text, "TBL_ENTIDADES", "CD_ENTIDADE", 0) = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then
                                Gravar(0)
                            Else
                                My.Forms.frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If

                End If

                ' The search is abandoned while error marks remain on the form.
                If Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider) Then Exit Sub

                ' frm_Nome records the calling form before the search window is shown.
                frm_Nome = Me.Name
                My.Forms.frm_PesqEntidades.Text = "Pesquisa Clientes"

                Centra_Pesquisa(My.Forms.frm_PesqEntidades, "frm_Clientes_Simplificado", False, False)

                ' Runs after the search window returns; it loads a record only if
                ' Codigo_Pesquisado was set to a nonzero value.
                Localizar()

                Verifica_Vendedor_Externo()

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to the code box before Cancelar runs, and only when that box is
                ' enabled.
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
                Cancelar()

                Verifica_Vendedor_Externo()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_ENTIDADES", "SEL_CLIENTES")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Close()

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Key Press "
    Private Sub frm_Clientes_Simplificado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form passes through Enter_Tab.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
