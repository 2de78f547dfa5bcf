Imports ADODB

Partial Public Class frm_Entidades_Manutencao
    Inherits System.Windows.Forms.Form

#Region "Procedimentos do Sistema"

    ' Procedimento para alinhar os campos do Grid ao Centro, Esquerda ou Direita.
    '**************************************************************************************
    Private Sub Alinha_Header()
        '**************************************************************************************

        Try

            ' Looks the column up by name, so the designed grid must contain an X_ATUALIZAR
            ' column; if it does not, the lookup throws and the Catch below reports it.
            dgv_Pesquisa.Columns("X_ATUALIZAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' With auto-generation off, binding data later in Carrega_Grid fills only the columns
            ' already designed in the grid instead of adding one column per field of the source.
            dgv_Pesquisa.AutoGenerateColumns = False


        Catch Ex As Exception
            ' Failures are reported, not rethrown: the message is suffixed with the current
            ' method's name from reflection, and the form's name is passed so the report
            ' identifies where it came from.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub


    ' Procedimento para Formatar os Campos da tela.
    '**************************************************************************************
    Private Sub Formata_Campos()
        '**************************************************************************************

        Try

            ' DoEvents right after setting the status text lets the label repaint before the work
            ' below runs on the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Tipo_Dados is the DATA_TYPE read from INFORMATION_SCHEMA in
            ' cmb_Campos_SelectedIndexChanged. Only decimal and numeric are reformatted; int, bit,
            ' varchar and an empty type leave the text exactly as typed.
            Select Case Tipo_Dados
                Case "decimal", "numeric"
                    ' Non-numeric text, including an empty box, is replaced by 0 first, so Format
                    ' always receives a number and the field never stays blank for a numeric
                    ' column.
                    If Not IsNumeric(txt_Para.Text) Then
                        txt_Para.Text = 0
                    End If
                    ' "Standard" gives thousands separators and two decimals in the current
                    ' culture, e.g. 1234.5 becomes 1,234.50 under en-US or 1.234,50 under pt-BR,
                    ' and an empty entry becomes 0.00 or 0,00.
                    txt_Para.Text = Format(txt_Para.Text, "Standard")
            End Select

            ' Reset only on success; if an exception occurs above, the status bar keeps the
            ' "Aguarde" message.
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Eventos de Formulario"

    ' Evento que ocorre quando o formulário é fechado.
    '**************************************************************************************
    Private Sub frm_Entidades_Manutencao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '**************************************************************************************

        Try

            ' Runs however the form closes, whether from the window's close box or from the Sair
            ' key path that calls Me.Close below.
            Call Libera_Form(Me)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ' Evento que ocorre quando o usário precionar uma tecla.
    '**************************************************************************************
    Private Sub frm_Entidades_Manutencao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '**************************************************************************************

        Try

            ' Cd_Pesquisar, Cd_InfoTab and Cd_Sair are the same key codes the toolbar buttons send
            ' through SendKeys. e.Shift = 0 means the key counts only when Shift is not held. This
            ' If stands apart from the If/ElseIf below, so after a search the same key is still
            ' compared with the other two codes.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                ' Handled stays False, so the key is not marked as consumed and can still reach
                ' the focused control.
                e.Handled = False
                Call Localizar()
            End If

            ' Solicita informações sobre as tabelas do sistema.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes the name of the temporary table this form works on, so the information
                ' shown concerns TMP_ENTIDADES_MANUTENCAO.
                Call Informacao_Tabelas(Me, "TMP_ENTIDADES_MANUTENCAO", "")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Closing here raises FormClosed, which hands the form to Libera_Form.
                Me.Close()

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ' Evento que ocorre quando o usário precionar uma tecla.
    '**************************************************************************************
    Private Sub frm_Entidades_Manutencao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        '**************************************************************************************

        Try

            ' Every key typed anywhere on the form goes through Enter_Tab, with the form and the
            ' event args passed in.
            Call Enter_Tab(Me, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Procedimentos de Botões"

    ' Evento que reflete o botão fisico.
    '**************************************************************************************
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        '**************************************************************************************

        Try

            ' The button does not call Localizar itself. Busca_Descricao_Tecla turns the key code
            ' into its SendKeys name, and braces wrap it into SendKeys syntax, e.g. a name F5
            ' gives "{F5}". The KeyDown handler then performs the search, so mouse and keyboard
            ' share one path.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ' Evento que reflete o botão fisico.
    '**************************************************************************************
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        '**************************************************************************************

        Try

            ' Sends the Cd_Ajuda key the same way. This form's KeyDown handler tests only
            ' Cd_Pesquisar, Cd_InfoTab and Cd_Sair, so it takes no action here on that key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ' Evento que reflete o botão fisico.
    '**************************************************************************************
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        '**************************************************************************************

        Try

            ' Sends Cd_InfoTab, which KeyDown answers by calling Informacao_Tabelas for
            ' TMP_ENTIDADES_MANUTENCAO.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ' Evento que reflete o botão fisico.
    '**************************************************************************************
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        '**************************************************************************************

        Try

            ' Sends Cd_Sair, which KeyDown answers with Me.Close, so the button and the key close
            ' the form the same way.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

    ' Evento que ocorre quando o formulário é carregado.
    '******************************************************************************************************************
    Private Sub frm_Entidades_Manutencao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '******************************************************************************************************************

        Try

            ' Startup order: user permissions, menu bar tips, images, saved form settings and the
            ' focus helper are all set up before the grid header is aligned and the temporary
            ' table is purged.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' Alinha_Header also switches off column auto-generation, so it must run before any
            ' Carrega_Grid call binds data. The purge that follows deletes only rows whose
            ' CD_USUARIO equals Codigo_Usuario, so rows of other users sharing the table are kept,
            ' and this user starts with an empty work set.
            Call Alinha_Header()

            ' Limpa Tabelas Temporárias.
            Call ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_ENTIDADES_MANUTENCAO WHERE CD_USUARIO = " & Codigo_Usuario)

            ' The New DataSet is replaced at once by the object Get_Configuracoes_Padrao_Sistema
            ' returns.
            Dim Ds_Configuracoes As New DataSet
            Ds_Configuracoes = Get_Configuracoes_Padrao_Sistema()

            ' Checking the table count first avoids an index error on Tables(0) when the
            ' configuration query returns no table.
            If Ds_Configuracoes.Tables.Count > 0 Then
                Dim Linhas As Integer = Ds_Configuracoes.Tables(0).Rows.Count

            End If


        Catch Ex As Exception
            ' A failure at any step above skips the steps after it, e.g. an error in Alinha_Header
            ' means the temporary table is not purged on this load.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub


#Region "Procedimentos de Botões"

    ' Sub para Executar a tarefa selecionada.
    '**************************************************************************************
    Private Sub btn_Executar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Executar.Click
        '**************************************************************************************

        Call Atualiza_Tabela_Temporaria(False)

    End Sub

#End Region

#Region "Procedimentos de Textbox - CD_ENTIDADE"

    ' Evento que ocorre quando o controle recebe foco.
    '**************************************************************************************
    Private Sub txt_CodEntidade_Inicial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CodEntidade_Inicial.GotFocus
        '**************************************************************************************

        Call ComFocus(Me, txt_CodEntidade_Inicial, "Número do Documento Inicial.", 0)

    End Sub

    ' Evento que ocorre quando uma tecla é digitada.
    '**************************************************************************************
    Private Sub txt_CodEntidade_Inicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodEntidade_Inicial.KeyPress
        '**************************************************************************************

        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    ' Evento que ocorre quando o controle perde o foco.
    '**************************************************************************************
    Private Sub txt_CodEntidade_Inicial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CodEntidade_Inicial.LostFocus
        '**************************************************************************************

        Call SemFocus(Me, txt_CodEntidade_Inicial, 1)

    End Sub

    ' Evento que ocorre quando o controle está sendo validado.
    '**************************************************************************************
    Private Sub txt_CodEntidade_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CodEntidade_Inicial.Validating
        '**************************************************************************************

        If txt_CodEntidade_Inicial.Text <> txt_DescCampo Then
            ' When the initial code is validated, the final code is overwritten with the same
            ' value, so the default range covers one entity; e.g. typing 150 makes the range 150
            ' to 150, and the user can then raise the final code. The copy is skipped when the
            ' text equals txt_DescCampo.
            txt_CodEntidade_Final.Text = txt_CodEntidade_Inicial.Text
        End If

    End Sub

#End Region

#Region "Procedimentos de Textbox - CD_ENTIDADE_FINAL"

    ' Evento que ocorre quando o controle recebe foco.
    '**************************************************************************************
    Private Sub txt_CodEntidade_Final_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CodEntidade_Final.GotFocus
        '**************************************************************************************

        Call ComFocus(Me, txt_CodEntidade_Final, "Número do Documento Final.", 0)

    End Sub

    ' Evento que ocorre quando uma tecla é digitada.
    '**************************************************************************************
    Private Sub txt_CodEntidade_Final_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodEntidade_Final.KeyPress
        '**************************************************************************************

        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    ' Evento que ocorre quando o controle perde o foco.
    '**************************************************************************************
    Private Sub txt_CodEntidade_Final_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CodEntidade_Final.LostFocus
        '**************************************************************************************

        Call SemFocus(Me, txt_CodEntidade_Final, 1)

    End Sub

#End Region

#Region "Procedimentos de Botões - Seleção"

    ' Marca todos os registros para atualização.
    '**************************************************************************************
    Private Sub btn_Todos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Todos.Click
        '**************************************************************************************

        Try

            ' With an empty grid the handler does nothing, which spares a database round trip when
            ' there is nothing to mark.
            If dgv_Pesquisa.RowCount > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
                Application.DoEvents()

                ' One UPDATE sets the flag on all of the current user's rows in the table instead
                ' of looping over grid rows, so rows the grid does not show are marked as well.
                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_ENTIDADES_MANUTENCAO SET X_ATUALIZAR = 1 WHERE CD_USUARIO = " & Codigo_Usuario)

                ' Reloading from the database makes the checkboxes reflect the flag just written;
                ' without it the grid would keep showing the old values.
                Call Carrega_Grid()

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ' Desmarca todos os registros para atualização.
    '**************************************************************************************
    Private Sub btn_Nenhum_Click(sender As System.Object, e As System.EventArgs) Handles btn_Nenhum.Click
        '**************************************************************************************

        Try

            If dgv_Pesquisa.RowCount > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
                Application.DoEvents()

                ' Clears the flag on all of this user's rows in one statement, the mirror of
                ' btn_Todos_Click.
                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_ENTIDADES_MANUTENCAO SET X_ATUALIZAR = 0 WHERE CD_USUARIO = " & Codigo_Usuario)

                ' Refreshes the grid so the unchecked state written to the table becomes visible.
                Call Carrega_Grid()

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ' Limpa as tabelas temporárias e os campos da tela.
    '**************************************************************************************
    Private Sub btn_Limpar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Limpar.Click
        '**************************************************************************************

        Try

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Same per-user DELETE as in Load, so only Codigo_Usuario's staged rows are discarded.
            Call ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_ENTIDADES_MANUTENCAO WHERE CD_USUARIO = " & Codigo_Usuario)

            ' Type_Cast receives the whole form. The grid is reloaded after it, so it now shows
            ' this user's emptied set.
            Call Type_Cast(Me)
            Call Carrega_Grid()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Procedimentos de Textbox - PARA"

    ' Evento que ocorre quando o controle recebe foco.
    '**************************************************************************************
    Private Sub txt_Para_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Para.GotFocus
        '**************************************************************************************

        Call ComFocus(Me, txt_Para, "Dados para Atualizar Campo do Produto.", 0)

    End Sub

    ' Evento que ocorre quando uma tecla é digitada.
    '**************************************************************************************
    Private Sub txt_Para_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Para.KeyPress
        '**************************************************************************************

        Try


            ' The filter follows the SQL type of the column chosen in cmb_Campos. varchar, bit and
            ' any other type, including an empty Tipo_Dados before a field is chosen, go through
            ' Letras; int goes through Numeros; decimal and numeric go through NumerosD.
            Select Case Tipo_Dados
                Case "varchar"
                    e.KeyChar = Letras(e.KeyChar, False)

                Case "decimal", "numeric"
                    ' NumerosD also receives ActiveControl.Text. While txt_Para has focus this is
                    ' the text already typed, so the filter can judge the new key against it.
                    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

                Case "bit"
                    ' For bit, the filter is Letras while cmb_Campos sets MaxLength to 1, so the
                    ' box holds a single character.
                    e.KeyChar = Letras(e.KeyChar, False)

                Case "int"
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

                Case Else
                    e.KeyChar = Letras(e.KeyChar, False)

            End Select

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub

    ' Evento que ocorre quando o controle perde o foco.
    '**************************************************************************************
    Private Sub txt_Para_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Para.LostFocus
        '**************************************************************************************

        Call SemFocus(Me, txt_Para, 1)

    End Sub

    ' Evento que ocorre quando o controle está sendo validado.
    '**************************************************************************************
    Private Sub txt_Para_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Para.Validating
        '**************************************************************************************

        Call Formata_Campos()

    End Sub

#End Region

#Region "Procedimentos de Combobox Campos"

    ' Evento que ocorre quando há troca de seleção.
    '**************************************************************************************
    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmb_Campos.SelectedIndexChanged
        '**************************************************************************************

        txt_Para.Text = ""

        ' txt_Para was just cleared so a value typed for the previous field is not carried over to
        ' a column of a different type. The label itself is the default column name, and the
        ' Select below maps the listed labels to their column names; e.g. "% MULTA BOLETO" becomes
        ' PR_MULTA_BOLETO.
        Campo_Banco = cmb_Campos.Text

        Select Case cmb_Campos.Text
            Case "TIPO"
                Campo_Banco = "CD_TIPO"
            Case "CLASSIFICACAO"
                Campo_Banco = "CD_CLASSIFICACAO"
            Case "REGIAO"
                Campo_Banco = "CD_REGIAO"
            Case "ORIGEM"
                Campo_Banco = "CD_ORIGEM"
            Case "VENDEDOR"
                Campo_Banco = "CD_VENDEDOR"
            Case "VENDEDOR INDICADOR"
                Campo_Banco = "CD_VENDEDOR_INDICADOR"
            Case "TRANSPORTADOR"
                Campo_Banco = "CD_TRANSPORTADOR"
            Case "CARTEIRA"
                Campo_Banco = "CD_CARTEIRA"
            Case "FORMA PAGAMENTO"
                Campo_Banco = "CD_FORMA_PAGAMENTO"
            ' Both price table labels write to the same column, CD_TABELA_PRECO.
            Case "TABELA PRECO", "TABELA PRECO - FILIAL"
                Campo_Banco = "CD_TABELA_PRECO"
            Case "FRETE"
                Campo_Banco = "CD_FRETE"
            Case "MOEDA"
                Campo_Banco = "CD_MOEDA"
            Case "% MULTA BOLETO"
                Campo_Banco = "PR_MULTA_BOLETO"
            Case "% JUROS BOLETO"
                Campo_Banco = "PR_JUROS_BOLETO"
            Case "% DESCONTO BOLETO"
                Campo_Banco = "PR_DESC_BOLETO"
            Case "% DESCONTO FINANCEIRO"
                Campo_Banco = "PR_DESCONTO_FINANCEIRO"
            Case "FATURAMENTO BLOQUEADO"
                Campo_Banco = "X_FATURAMENTO_BLOQUEADO"
            Case "EXIBIR HISTÓRICO MOVIMENTAÇÃO [ S / N]"
                Campo_Banco = "X_EXIBIR_HISTORICO_MOVIMENTACAO"
            Case "ATIVO [ S / N]"
                Campo_Banco = "X_ATIVO"
            Case "GRUPO"
                Campo_Banco = "CD_GRUPO"
        End Select


        ' Reads the DATA_TYPE of column Campo_Banco in TBL_ENTIDADES from
        ' INFORMATION_SCHEMA.COLUMNS. Single quotes are doubled so the SQL literal stays intact,
        ' e.g. a label O'X becomes 'O''X'. The result is kept in Tipo_Dados for txt_Para's
        ' KeyPress and for Formata_Campos.
        Tipo_Dados = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS", "TABLE_NAME = 'TBL_ENTIDADES' AND COLUMN_NAME = '" & Replace(Campo_Banco, "'", "''") & "'", "", "")

        ' A bit column accepts one character; every other type gets 32767, the TextBox default,
        ' which resets the limit a previous bit field may have set.
        Select Case Tipo_Dados
            Case "bit"
                txt_Para.MaxLength = 1

            Case Else
                txt_Para.MaxLength = 32767

        End Select

    End Sub

#End Region

#Region "Procedimentos de Textbox - Cliente"

    ' Evento que ocorre quando o controle recebe foco.
    '**************************************************************************************
    Private Sub txt_Entidade_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Entidade.GotFocus
        '**************************************************************************************

        Call ComFocus(Me, txt_Entidade, "Código do Produto.", 0)

    End Sub

    ' Evento que ocorre quando o controle perde o foco.
    '**************************************************************************************
    Private Sub txt_Entidade_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Entidade.LostFocus
        '**************************************************************************************

        Call SemFocus(Me, txt_Entidade, 1)

    End Sub

    ' Evento que ocorre quando uma tecla é pressionada.
    '**************************************************************************************
    Private Sub txt_Entidade_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        '**************************************************************************************

        Try


            ' The Cd_Campo_Pesq key opens the same entity lookup as the button by calling its
            ' Click handler directly, with the KeyEventArgs passed as EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ' Evento que ocorre quando uma tecla é digitada.
    '**************************************************************************************
    Private Sub txt_Entidade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        '**************************************************************************************

        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    ' Evento que ocorre quando o controle está sendo validado.
    '**************************************************************************************
    Private Sub txt_Entidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        '**************************************************************************************

        Dim Rset As Recordset = Nothing
        ' Rset is declared before Try so the Catch can still close it when the query fails midway.
        Try

            ' Text equal to txt_DescCampo is left alone: no lookup, no label change and no error
            ' icon.
            If txt_Entidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Only numeric text is queried. Anything else, including an empty box, goes to the
            ' Else below, which clears the description label and the error icon and lets focus
            ' leave.
            If IsNumeric(txt_Entidade.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                Rset = New Recordset
                Dim Tabela As String

                With Rset

                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' zero test below relies on; a server-side forward-only cursor reports -1.
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Busca Produto.
                    Tabela = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text & " AND X_CLIENTE = 1"
                    ' The query restricts matches to X_CLIENTE = 1, so a code that exists in
                    ' TBL_ENTIDADES but is not flagged as client counts as not found.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rset, Tabela)

                    Tabela = String.Empty

                    ' With no match, the ErrorProvider marks the box and e.Cancel = True keeps
                    ' focus in it until a valid code is entered or the text is changed to a
                    ' non-numeric value.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhum Produto com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else
                        ' Apresenta descrição do Produto.
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value

                        ' Limpa o ErrorProvider.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    ' Fecha o Recordset.
                    .Close()
                    ' Rset is set to Nothing only after Close, so the Catch receives Nothing when
                    ' the failure comes after this line.
                    Rset = Nothing

                End With

            Else
                ' Both the label and the error icon are cleared, so a previous failure does not
                ' linger once the box holds non-numeric text.
                lbl_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception
            ' Rset can be Nothing here, either before it was created or after it was released
            ' above, so Fechar_Recordset is called with whatever state it reached.
            Call Fechar_Recordset(Rset)
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ' Evento que ocorre quando o botão é clicado.
    '**************************************************************************************
    Private Sub btn_Entidade_Click(sender As Object, e As System.EventArgs) Handles btn_Entidade.Click
        '**************************************************************************************

        Try

            ' The calling form's name is stored in frm_Nome before Centra_Pesquisa opens
            ' frm_PesqEntidades with "frm_Clientes" and two False flags.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Procedimentos de Textbox - Vendedor"

    ' Evento que ocorre quando o controle recebe foco.
    '**************************************************************************************
    Private Sub txt_Vendedor_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.GotFocus
        '**************************************************************************************

        Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 1)

    End Sub

    ' Evento que ocorre quando o controle perde o foco.
    '**************************************************************************************
    Private Sub txt_Vendedor_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.LostFocus
        '**************************************************************************************

        Call SemFocus(Me, txt_Vendedor, 1)

    End Sub

    ' Evento que ocorre quando uma tecla é pressionada.
    '**************************************************************************************
    Private Sub txt_Vendedor_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        '**************************************************************************************

        Try


            ' Same lookup shortcut as txt_Entidade, but it calls btn_Vendedor_Click; typed keys in
            ' this box go through Numeros rather than the NumerosP used by the entity code boxes.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendedor_Click(sender, e)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ' Evento que ocorre quando uma tecla é digitada.
    '**************************************************************************************
    Private Sub txt_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        '**************************************************************************************

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub


#End Region


End Class
