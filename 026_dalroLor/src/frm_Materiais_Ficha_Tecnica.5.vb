' Runs the screen that edits the item lines of a product's technical sheet, from opening and
' permission loading through entry, validation and closing. At load it reads the user's
' permissions and the branch's decimal setting and points two shared recordsets at the open
' connection. Toolbar buttons do not act directly: they send their shortcut key, so every action
' passes through the form's KeyDown dispatcher, which calls Novo, Gravar, Relatorio, Alterar,
' Excluir, Cancelar or Close. The product code is checked against the materials view and, when
' found, the cost lookup runs. The recordsets read in Load are closed in FormClosed, and
' FormClosing uses the permissions and button state to decide whether to ask about unsaved
' changes.
Partial Public Class frm_Materiais_Ficha_Tecnica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the quantity decimal places for the current company and branch and applies them to the
    ''' grid's quantity column. If the column is not numeric, for example NULL,
    ''' Numero_Casas_Decimais_Quantidade keeps whatever value it already had, and a value of zero
    ''' leaves the column format untouched.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            'Define as variáveis locais.
            Dim TbFilial As New ADODB.Recordset, Sql As String

            '***************************************************************************************************************************
            'Carrega as configurações da Filial.
            TbFilial.ActiveConnection = CnBanco
            ' A cursor location of 3 is the ADO client-side cursor, which keeps the rows in memory
            ' on the client.
            TbFilial.CursorLocation = 3
            ' The branch row is found by both the branch code and the company code, taken from the
            ' session globals Codigo_Filial and Codigo_Empresa.
            Sql = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, X_USA_CONTROLE_ENTREGA FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
            ' Abrir_RecordSet receives the current method name and form name together with the
            ' recordset and the query; Sql is cleared right after the call.
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFilial, Sql) : Sql = ""
            If IsNumeric(TbFilial.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) = True Then Numero_Casas_Decimais_Quantidade = TbFilial.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
            ' The format string is built as "n" followed by the count. For example, 3 gives "n3",
            ' so a quantity of 1234.5 is displayed with three decimals as 1,234.500 under the
            ' current culture.
            If Numero_Casas_Decimais_Quantidade > 0 Then Me.dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
            TbFilial.Close() : TbFilial = Nothing

        Catch ex As Exception
            ' Every handler in this form sends errors through Trata_Erros in the same way, with
            ' the current method name appended to the exception message.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each shared recordset is closed only when its State is 1, which is the open state in ADO,
    ''' because closing a recordset that is already closed raises an error. The reference is then
    ''' dropped and Libera_Form is called last.
    ''' </summary>
    Private Sub frm_Materiais_Ficha_Tecnica_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try
            'Fecha os RecordSet
            If TbFicha_Tecnica_Itens.State = 1 Then TbFicha_Tecnica_Itens.Close()
            TbFicha_Tecnica_Itens = Nothing
            If TbFicha_Tecnica_Total.State = 1 Then TbFicha_Tecnica_Total.Close()
            TbFicha_Tecnica_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub frm_Materiais_Ficha_Tecnica_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            ' Each branch fires only when Shift is not held, so the Shift combination of a
            ' shortcut does nothing here. The toolbar buttons send these same keys, which makes
            ' this the single place where each action is started.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                ' After a new record is started, focus goes to the product code, but only if Novo
                ' left that field enabled.
                Call Novo(0)
                If txt_Produto.Enabled = True Then txt_Produto.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Produto.Enabled = True Then txt_Produto.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' The table name and the view name of the technical sheet are passed so
                ' Informacao_Tabelas can describe them.
                Informacao_Tabelas(Me, "TBL_MATERIAIS_FICHA_TECNICA", "SEL_MATERIAIS_FICHA_TECNICA")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub frm_Materiais_Ficha_Tecnica_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub frm_Materiais_Ficha_Tecnica_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        Try
            ' When another form opens this one with frm_Nome set to "CHAMOU_CADASTRO" and a
            ' positive Codigo_Pesquisado, the record is located at once. In that case the header
            ' alignment, the header and totals loading and the maximizing below are all skipped.
            Select Case frm_Nome
                Case Is = "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select
            ' On a normal opening, the grid header is aligned before the header data and the item
            ' totals are loaded, and the window is maximized only after that.
            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' The order matters here. Permissions are loaded first because FormClosing reads TbPermissoes.
    ''' The two shared recordsets get their connection and client cursor before any later use, and
    ''' the branch decimal format is applied to the grid before Novo(0) prepares an empty record.
    ''' </summary>
    Private Sub frm_Materiais_Ficha_Tecnica_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            ' These recordsets are configured once here and stay open across the form's methods
            ' until FormClosed closes them.
            TbFicha_Tecnica_Itens.ActiveConnection = CnBanco
            TbFicha_Tecnica_Itens.CursorLocation = 3
            TbFicha_Tecnica_Total.ActiveConnection = CnBanco
            TbFicha_Tecnica_Total.CursorLocation = 3
            Call Carrega_Configuracoes_Filial()
            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub frm_Materiais_Ficha_Tecnica_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try
            ' Users without edit permission skip both the prompt and the error check, so for them
            ' the form always closes.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' A disabled Edit button is treated as a record being edited, so only in that
                ' state is the user asked whether to save.
                If btn_Editar.Enabled = False Then
                    ' DefaultButton3 makes Cancel the default choice, so pressing Enter on the
                    ' prompt neither saves nor discards the changes.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case Is = MsgBoxResult.Cancel
                            e.Cancel = True
                            Return
                        Case Is = MsgBoxResult.Yes
                            ' A save that did not complete keeps the form open; after a save, the
                            ' close still goes through the ErrorProvider check below.
                            Call Gravar(0)
                            If btn_Salvar.Enabled = True Then
                                e.Cancel = True
                                Return
                            End If
                        Case Is = MsgBoxResult.No
                            ' Choosing No clears the error icons, so the Verifica_ErrorProvider
                            ' check below does not find the errors left by the discarded edit. The
                            ' form is disposed explicitly when the close comes from the MDI parent
                            ' closing.
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                ' The result of Verifica_ErrorProvider decides whether the close is cancelled, so
                ' an error still shown on the form keeps it open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        ' Passes the hint text for the product field when it gains focus; SemFocus is called when
        ' focus leaves.
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub
    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub
    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Each typed character goes through Numeros as its character code, and the returned code
        ' replaces the key the user pressed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating

        Try
            ' An empty code marks the field with an error and clears the description, but it does
            ' not cancel validation, so focus can still leave the field.
            If txt_Produto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Produto.Text = ""
                Exit Sub
            End If
            ' A field whose text equals txt_DescCampo is not validated at all.
            If txt_Produto.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Produto.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()
                Dim TbMaterial As New ADODB.Recordset, Sql As String

                'Carrega os dados do documento.
                TbMaterial.ActiveConnection = CnBanco
                ' RecordCount below depends on this client-side cursor; with a server-side cursor
                ' ADO can report -1 instead of the real count.
                TbMaterial.CursorLocation = 3
                Sql = "SELECT DS_MATERIAL, DS_ABREVIATURA FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = " & txt_Produto.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMaterial, Sql) : Sql = ""
                ' An unknown code sets e.Cancel, which keeps focus in the field until a valid code
                ' is typed.
                If TbMaterial.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The label shows the description and the abbreviation separated by "  -  ".
                    ' Calling Provider_Erro with an empty message clears the error, and then the
                    ' cost lookup runs for this product.
                    lbl_Produto.Text = TbMaterial.Fields("DS_MATERIAL").Value & "  -  " & TbMaterial.Fields("DS_ABREVIATURA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    Call Busca_Valor_Custo()
                End If
                TbMaterial.Close() : TbMaterial = Nothing
            Else
                ' Text that is not a number gets an error but no cancel, unlike the unknown-code
                ' case above.
                lbl_Produto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            ' frm_Nome is set to this form's name before the search form opens, so the search can
            ' tell which form called it.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
            ' After the search returns, the cost is looked up only if the product field now holds
            ' a number.
            If IsNumeric(txt_Produto.Text) = True Then Call Busca_Valor_Custo()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click

        Try
            ' Sends this action's shortcut key, whose name Busca_Descricao_Tecla returns, wrapped
            ' in braces as SendKeys expects. The form's KeyDown then runs the action, so clicks
            ' and shortcuts share one code path.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click

        Try
            ' Edit goes through the same shortcut-key path as the other toolbar buttons.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click

        Try
            ' frm_Chamou is set to this form's name before the search key is sent, so the search
            ' can tell which form started it.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click

        Try
            ' Printing is routed the same way, so the KeyDown handler is what calls Relatorio.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Excluir_Todos_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Todos.Click
        Try
            ' Deleting all items calls Excluir_Todos directly, without going through the key
            ' dispatcher.
            Call Excluir_Todos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlCusto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCusto.GotFocus
        Call ComFocus(Me, txt_VlCusto, "Valor Unitário.", 0)
    End Sub
    Private Sub txt_VlCusto_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCusto.LostFocus
        Call SemFocus(Me, txt_VlCusto, 1)
    End Sub
    Private Sub txt_VlCusto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCusto.KeyPress
        ' Unlike Numeros, NumerosD also receives the text already in the active control along with
        ' the typed character code.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrPerda_GotFocus(sender As Object, e As EventArgs) Handles txt_PrPerda.GotFocus
        Call ComFocus(Me, txt_PrPerda, "% Perda.", 0)
    End Sub
    Private Sub txt_PrPerda_LostFocus(sender As Object, e As EventArgs) Handles txt_PrPerda.LostFocus
        Call SemFocus(Me, txt_PrPerda, 1)
    End Sub
    Private Sub txt_PrPerda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrPerda.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Regra_Tabela_Consumo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Regra_Tabela_Consumo.KeyDown
        ' Pressing Enter in this field asks for confirmation and then saves the item with
        ' Gravar(0); answering No leaves the entry untouched.
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If
    End Sub
    Private Sub txt_VlCusto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlCusto.Validating

        Try
            ' The placeholder check skips formatting when the field holds only the txt_DescCampo
            ' text; any other value goes through Formata_Campos.
            If txt_VlCusto.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_PrPerda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrPerda.Validating

        Try
            ' Follows the same placeholder rule as the cost field before calling Formata_Campos.
            If txt_PrPerda.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus

        Try
            ' Shows the quantity hint on focus; SemFocus is called when focus leaves.
            Call ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.LostFocus

        Try
            Call SemFocus(Me, txt_NrQuantidade, 1)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_NrQuantidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating

        Try
            If txt_NrQuantidade.Text = txt_DescCampo Then Exit Sub
            ' The quantity error is cleared only for a value greater than zero. A zero leaves any
            ' earlier error in place, and Formata_Campos runs in both cases.
            If txt_NrQuantidade.Text > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
            End If
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown

        Try
            ' The field's search key opens the product search through the same handler as the
            ' search button.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Produto_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try
            ' Nothing happens on an empty grid. Otherwise the clicked row's CD_ITEM becomes
            ' Codigo_Pesquisado and its index becomes Linha_Atual before Localizar loads that
            ' item.
            If Me.dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            Codigo_Pesquisado = Me.dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = Me.dgv_Detalhamento.CurrentRow.Index
            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The change history opens only when lbl_ID holds a number, which means a record is
        ' loaded; frm_Nome tells the log search which form called it.
        If IsNumeric(lbl_ID.Text) = False Then Exit Sub
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

    End Sub

    Private Sub cmb_TipoCalculo_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_TipoCalculo.SelectedValueChanged

        ' Changing the calculation type runs the cost lookup again.
        Call Busca_Valor_Custo()

    End Sub
    Private Sub txt_Tabela_Consumo_GotFocus(sender As Object, e As EventArgs) Handles txt_Tabela_Consumo.GotFocus
        ' Shows the hint for the consumption table code on focus; SemFocus is called when focus
        ' leaves.
        Call ComFocus(Me, txt_Tabela_Consumo, "Código da Tabela de Consumo.", 0)
    End Sub
    Private Sub txt_Tabela_Consumo_LostFocus(sender As Object, e As EventArgs) Handles txt_Tabela_Consumo.LostFocus
        Call SemFocus(Me, txt_Tabela_Consumo, 1)
    End Sub
End Class
