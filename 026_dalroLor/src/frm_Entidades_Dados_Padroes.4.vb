' Handles the lifecycle, keyboard shortcuts and code lookup fields of a form that edits default
' data for entities. Load reads the user's permissions, the form and branch settings, and prepares
' two recordsets on the shared connection, then puts the form into new-record state. Each toolbar
' button sends its configured key, so buttons and keyboard both reach the form's KeyDown, which
' runs Novo, Gravar, Alterar and the other actions. The carteira, vendedor and forma de pagamento
' boxes take only what Numeros lets through, open a search form on the search key, and check typed
' codes against the database to fill a label beside them. frm_Nome and Codigo_Pesquisado are
' shared with other forms: they name the caller and the record to load, and Shown reads them to
' decide whether to load a record at once.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Entidades_Dados_Padroes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets Numero_Casas_Decimais_Vl_Unitario from the current branch and company row. Load runs it
    ''' before Novo, so the value is already set when the form first resets.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Dim Tb As New Recordset
            Dim Sql As String
            With Tb
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, 0, Tb, Sql) : Sql = String.Empty
                ' With no matching row, nothing is assigned and the variable keeps whatever value
                ' it already had.
                If .RecordCount > 0 Then
                    ' IsNumeric is False for a DBNull field. A null or non-numeric column
                    ' therefore gives 2 places, while a stored 4 gives 4.
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    Else
                        Numero_Casas_Decimais_Vl_Unitario = 2
                    End If
                End If
                .Close()
            End With
            Tb = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes each form-level recordset only when its State is open, because calling Close on a
    ''' closed ADODB recordset raises an error. Libera_Form runs last.
    ''' </summary>
    Private Sub frm_Entidades_Dados_Padroes_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbEntidades_Dependentes.State = ADODB.ObjectStateEnum.adStateOpen Then TbEntidades_Dependentes.Close()
            TbEntidades_Dependentes = Nothing

            If TbEntidades.State = ADODB.ObjectStateEnum.adStateOpen Then TbEntidades.Close()
            TbEntidades = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' One dispatch point for both the shortcut keys and the toolbar buttons, which send the same
    ''' keys. Select Case True runs the first case that matches. Every case requires Shift up, so
    ''' Shift plus any of these keys does nothing here.
    ''' </summary>
    Private Sub frm_Entidades_Dados_Padroes_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case True
                Case e.KeyCode = Cd_Novo And e.Shift = False
                    e.Handled = False
                    ' The argument 0 is the same one Load passes. Focus moves to txt_Empresa only
                    ' if Novo left it enabled, because focusing a disabled control has no effect.
                    Call Novo(0)
                    If txt_Empresa.Enabled Then txt_Empresa.Focus()
                Case e.KeyCode = Cd_Salvar And e.Shift = False
                    e.Handled = False
                    Call Gravar(0)
                Case e.KeyCode = Cd_Imprimir And e.Shift = False
                    e.Handled = False
                    Call Relatorio()
                Case e.KeyCode = Cd_Editar And e.Shift = False
                    e.Handled = False
                    Call Alterar()
                Case e.KeyCode = Cd_Excluir And e.Shift = False
                    e.Handled = False
                    Call Excluir()
                Case e.KeyCode = Cd_Cancelar And e.Shift = False
                    e.Handled = False
                    ' Focus goes to txt_Empresa before Cancelar runs, and only while it is still
                    ' enabled.
                    If txt_Empresa.Enabled Then txt_Empresa.Focus()
                    Call Cancelar()
                Case e.KeyCode = Cd_InfoTab And e.Shift = False
                    e.Handled = False
                    ' Passes the table name and the view name for the information dialog.
                    Call Informacao_Tabelas(Me, "TBL_ENTIDADES_DADOS_PADROES", "SEL_ENTIDADES_DADOS_PADROES")
                Case e.KeyCode = Cd_Sair And e.Shift = False
                    e.Handled = False
                    Me.Close()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Entidades_Dados_Padroes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key press on the form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For "CHAMOU_CADASTRO" with Codigo_Pesquisado 15, the record is loaded and Exit Sub skips
    ''' maximizing, so the form keeps its size. With Codigo_Pesquisado 0, the code falls through and
    ''' the form is maximized empty. Opened from frm_Clientes, the form always loads and is then
    ''' maximized.
    ''' </summary>
    Private Sub frm_Entidades_Dados_Padroes_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
                Case "frm_Clientes"
                    Call Localizar()
            End Select

            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Entidades_Dados_Padroes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Permissions are loaded first because FormClosing reads
            ' TbPermissoes.Fields("X_Alterar").
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Filial()

            Call Cria_TxtFoco(Me)

            ' Both recordsets get the connection and a client cursor here but are not opened.
            ' Other methods open them.
            With TbEntidades_Dependentes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbEntidades
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Novo(0) runs after the branch settings are read and before the header and totals are
            ' loaded, so those load against a cleared form.
            Call Novo(0)
            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with X_Alterar are ever prompted. For everyone else, closing goes ahead with no
    ''' checks. A disabled btn_Editar is taken to mean that there are unsaved changes.
    ''' </summary>
    Private Sub frm_Entidades_Dados_Padroes_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' DefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open.
                    Select Case MsgBox(Text & " " & "não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, My.Application.Info.Title)
                        ' Exit Sub skips the ErrorProvider check below, so the form stays open.
                        Case MsgBoxResult.Cancel : e.Cancel = True : Exit Sub
                        Case MsgBoxResult.Yes : Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' Disposing happens only when the MDI parent is closing. Otherwise the
                            ' close goes on normally.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                ' Runs after Yes or No, and also when btn_Editar is enabled. It overwrites
                ' e.Cancel, so if errors remain after Gravar the form stays open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Busca_Descricao_Tecla gives the key's name, and the braces make it a SendKeys key
            ' name. The form's KeyDown then runs the same action as the keyboard shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            ' Same path as btn_Novo: the edit key reaches KeyDown and calls Alterar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            ' Sends the delete key, and KeyDown calls Excluir.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            ' Sends the print key, and KeyDown calls Relatorio.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            ' Sends the save key, and KeyDown calls Gravar(0).
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            ' Sends the cancel key, and KeyDown focuses txt_Empresa and calls Cancelar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' Sends the help key, which no case of the form's KeyDown matches.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' Sends the table information key, and KeyDown calls Informacao_Tabelas.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the exit key, and KeyDown calls Me.Close, which raises FormClosing and its
            ' save prompt.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' Exits on an empty grid, before CurrentRow is read.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' The CD_ID cell of the current row becomes the record that Localizar loads. Its row
            ' index is kept in Linha_Atual.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow().Cells("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Runs only when lbl_ID holds a number, that is, when a saved record is shown. frm_Nome
        ' tells the log search which form called it.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    'http://msdn.microsoft.com/en-us/library/system.componentmodel.canceleventargs.cancel.aspx
    '---------------------------------------------------------------------------------- CARTEIRA
    Private Sub txt_Carteira_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Carteira.GotFocus
        ' ComFocus receives the hint text and mode 1. SemFocus uses the same mode on LostFocus.
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' The search key opens the carteira search by calling the button handler directly.
            Select Case e.KeyCode
                Case Cd_Campo_Pesq : Call btn_Carteira_Click(sender, e)
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Numeros maps the typed character code to the one actually entered, so keys it rejects
        ' are replaced in KeyChar.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating
        ' Tb is declared outside Try so that the Catch block can close it.
        Dim Tb As Recordset = Nothing
        Try
            ' Text equal to txt_DescCampo is left alone, and the control keeps no error.
            If txt_Carteira.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' A non-numeric entry, blank text included, clears the description and the error and
            ' lets focus leave. Only numeric codes are looked up.
            If Not IsNumeric(txt_Carteira.Text) Then
                Me.lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
            Application.DoEvents()

            Tb = New Recordset
            Dim Sql As String
            With Tb
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The code goes straight into the SQL text. It has passed IsNumeric just above,
                ' and KeyPress filtered each key through Numeros.
                Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, 0, Tb, Sql) : Sql = String.Empty
                ' An unknown code sets the error and cancels validation, so focus stays in the box
                ' until the code is corrected or cleared.
                If .RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    Me.lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If
                .Close()
            End With
            Tb = Nothing
        Catch ex As Exception
            ' Fechar_Recordset closes Tb if a failure happened while it was open.
            Call Fechar_Recordset(Tb)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As System.EventArgs) Handles btn_Carteira.Click
        Try
            ' The "_Carteira" suffix on frm_Nome tells the shared search form which field called
            ' it.
            frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub


    'http://msdn.microsoft.com/en-us/library/system.componentmodel.canceleventargs.cancel.aspx
    '---------------------------------------------------------------------------------- VENDEDOR
    Private Sub txt_Vendedor_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Vendedor.GotFocus
        ' Same focus-hint pattern as txt_Carteira, with the vendedor hint text.
        Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 1)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            Select Case e.KeyCode
                ' The search key opens the seller search through btn_Vendedor_Click.
                Case Cd_Campo_Pesq : Call btn_Vendedor_Click(sender, e)
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        ' Same Numeros digit filter as txt_Carteira.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendedor.Validating
        Dim Tb As Recordset = Nothing
        Try
            ' Same early checks as txt_Carteira: the placeholder text is skipped, and a
            ' non-numeric entry clears the label and error without a lookup.
            If txt_Vendedor.Text = txt_DescCampo Then
                Exit Sub
            End If

            If Not IsNumeric(txt_Vendedor.Text) Then
                Me.lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
            Application.DoEvents()

            Tb = New Recordset
            Dim Sql As String
            With Tb
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' A seller must have X_VENDEDOR = 1 and be open to the current branch. A null
                ' DS_FILIAIS_ACESSO means every branch; otherwise the branch code must equal the
                ' whole value or be a whole entry of the ';' list. For branch 2, the values "2", "1;2"
                ' and "2;5" all pass. Get_Filtro_Entidade_Filial adds its text to the end of the
                ' WHERE clause.
                Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1 AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')" & Get_Filtro_Entidade_Filial(Me)
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, 0, Tb, Sql) : Sql = String.Empty
                ' Zero rows covers three cases: an unknown code, an entity not marked as seller,
                ' and a seller closed to this branch. All of them cancel validation with the same
                ' message.
                If .RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' DS_ENTIDADE of the matched seller fills lbl_Vendedor, and the empty message
                    ' clears the error icon.
                    Me.lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                End If
                .Close()
            End With
            Tb = Nothing
        Catch ex As Exception
            ' Closes Tb on failure, as in the carteira validation.
            Call Fechar_Recordset(Tb)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Vendedor_Click(sender As Object, e As System.EventArgs) Handles btn_Vendedor.Click
        Try
            ' The "_Vendedor" suffix on frm_Nome and the "frm_Vendedor" argument tell the entity
            ' search which field called it.
            frm_Nome = Me.Name & "_Vendedor"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub


    'http://msdn.microsoft.com/en-us/library/system.componentmodel.canceleventargs.cancel.aspx
    '---------------------------------------------------------------------------------- FORMA DE PAGAMENTO
    Private Sub txt_Forma_Pagamento_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Forma_Pagamento.GotFocus
        ' Same focus-hint pattern, with mode 1 and the payment method hint text.
        Call ComFocus(Me, txt_Forma_Pagamento, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_Forma_Pagamento_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Forma_Pagamento.LostFocus
        Call SemFocus(Me, txt_Forma_Pagamento, 1)
    End Sub

    Private Sub txt_Forma_Pagamento_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Forma_Pagamento.KeyDown
        Try
            Select Case e.KeyCode
                ' The search key opens the payment method search through
                ' btn_Forma_Pagamento_Click.
                Case Cd_Campo_Pesq : Call btn_Forma_Pagamento_Click(sender, e)
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Forma_Pagamento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Forma_Pagamento.KeyPress
        ' Same Numeros digit filter as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
End Class
