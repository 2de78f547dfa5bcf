' Shows the current user's rows from the temporary projected cash-flow table in a grid and lets
' the user tick which rows go into the flow through the X_VISUALIZA_FLUXO column. On Load, the
' headers are aligned and then Pesquisar fills the shared DataSet through an OleDb adapter and
' binds it, via one BindingSource, to both the navigation bar and the grid. The mark-all and
' unmark-all buttons update all of the user's rows in the database and then re-run Pesquisar so
' the grid shows the new state. Executar calls Selecionar, which writes the grid's ticks back only
' when there are pending edits, and closes the form whenever the grid has rows. The shared
' variables frm_Chamou and frm_Nome are filled during Shown and the search, and cleared when the
' form closes.
Imports System.Data.OleDb

Public Class frm_Pesq_Rel_Financeiro_Fluxo_Caixa
    '--> Variáveis
    Dim Ds_Pesquisa As New DataSet
    ''' <summary>
    ''' The navigation bar and the grid share this source, so both always point at the same current
    ''' row.
    ''' </summary>
    Dim Bs_Pesquisa As New BindingSource
    ''' <summary>
    ''' Pesquisar creates a new adapter on each call, and Selecionar builds on the last one, so a
    ''' search must run first.
    ''' </summary>
    Dim Dt_Adapter As OleDbDataAdapter

#Region "Rotinas de Procedimentos - Carrega, Pesquisa e Selecionar"
    ''' <summary>
    ''' --> Carrego todos os Icones na Barra de Botoes
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub Carrega_Imagens()
        Try
            ' Icons are taken by position from the main form's shared image list, so reordering
            ' that list changes the icons here.
            Nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Executar.Image = frm_Principal.img_Menus.Images.Item(11)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Todos.Image = frm_Principal.img_Menus.Images.Item(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images.Item(17)
        Catch ex As Exception
            ' Every handler in this form follows the same pattern: the message and the method name
            ' go to Trata_Erros, and the routine stops at the failing step.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' --> Pesquisar os Registros na Tabela
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub Pesquisar()
        Dim Parametro As String
        Dim Consulta As String

        Try
            '--> Informa que Chamou a Propria Tela
            If frm_Chamou = "" Then
                ' When the form was opened directly, it records itself as the caller so that later
                ' reads of frm_Chamou find a non-empty value.
                frm_Chamou = frm_Nome
            End If

            '--> Montagem dos Parametros e Consulta
            Parametro = "(CD_USUARIO = " & Codigo_Usuario & ")"

            ' Returns only the rows of the logged-in user, sorted by due date so the earliest
            ' maturity comes first.
            Consulta = "SELECT * " & _
                       "FROM DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO " & _
                       "WHERE (" & Parametro & ") " & _
                       "ORDER BY DT_VENCIMENTO"

            '--> Informação ao Usuário
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            ' Lets the status text repaint before the blocking Fill.
            Application.DoEvents()

            '--> Inicia Animação de Loading
            Call Loading_Inicia(False)

            '--> Carrega a Pesquisa Desejada
            Dt_Adapter = New OleDbDataAdapter(Consulta, CnBanco.ConnectionString)
            ' Clearing first means the table holds only this query's rows, which matters when
            ' mark-all or unmark-all repeat the search.
            Ds_Pesquisa.Clear()
            Dt_Adapter.Fill(Ds_Pesquisa, "TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO")
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            ' DataMember selects the filled table inside the DataSet, so the grid shows that
            ' table's rows.
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO").TableName

            '--> Carrega Componentes com os Dados
            Nav_Bar.BindingSource = Bs_Pesquisa
            dgv_Pesquisa.DataSource = Bs_Pesquisa

            '--> Informação ao Usuário
            If dgv_Pesquisa.RowCount = 0 Then
                ' With no rows, the user is told to check the criteria, but the loading animation
                ' is still ended below.
                MsgBox("Nenhum Registro Localizado." & Chr(13) &
                       "Verifique seus Critérios de Pesquisa.", vbInformation, My.Application.Info.Title)

            Else
                dgv_Pesquisa.Focus()

            End If

            '--> Finaliza Animação de Loading
            Call Loading_Fim(False)

            '--> Finaliza as Variaveis
            Parametro = String.Empty
            Consulta = String.Empty

            '--> Status da Aplicação
            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' --> Posiciona para Selecionar Dados
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub Multi_Selecao()
        Dim Chamada As String

        Try
            '--> Retorno as Informações
            If dgv_Pesquisa.RowCount <= 0 Then
                '--> Seleção
            Else
                '--> Informação ao Usuário
                st_Pesquisa.Text = "Aguarde... Selecionando Dados."

                '--> Carrega Variável
                Chamada = frm_Chamou

                '--> Carrega os Dados de acordo com a Necessidade
                If Chamada = "" Then
                Else
                End If

                '--> Fecha o Formulário
                Call Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' --> Posiciona para Selecionar Dados
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub Selecionar()
        Dim CmdBuilder As OleDbCommandBuilder
        Dim Alteracoes As DataTable


        Try
            '--> Retorno as Informações
            If dgv_Pesquisa.RowCount <= 0 Then
                '--> Seleção
            Else
                '--> Informação ao Usuário
                st_Pesquisa.Text = "Aguarde... Selecionando Dados."
                ' Lets the status text appear before the database writes start.
                Application.DoEvents()

                ' IsCurrentCellDirty catches a checkbox still in edit that has not reached the
                ' DataSet, and HasChanges catches edits already committed; either one starts the
                ' write-back.
                If dgv_Pesquisa.IsCurrentCellDirty Or Ds_Pesquisa.HasChanges Then
                    ' Commits the cell being edited so its new value is read in the loop below.
                    Call dgv_Pesquisa.EndEdit()

                    CmdBuilder = New OleDbCommandBuilder(Dt_Adapter)
                    Alteracoes = Ds_Pesquisa.Tables(0).GetChanges()

                    ' Writes every grid row, not only the changed ones. The checkbox value is
                    ' converted to 0 or 1 and keyed by CD_ID; for example, a ticked row with CD_ID
                    ' 42 sends SET X_VISUALIZA_FLUXO = 1 WHERE CD_ID = 42.
                    For i As Long = 0 To dgv_Pesquisa.RowCount - 1
                        CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO SET X_VISUALIZA_FLUXO = " & Convert.ToInt32(dgv_Pesquisa.Rows(i).Cells("X_VISUALIZA_FLUXO").Value) & " WHERE CD_ID = " & dgv_Pesquisa.Rows(i).Cells("CD_ID").Value)

                    Next
                End If

                '--> Fecha o Formulário
                Call Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' --> Alinho no Centro os Titulos dos Headers
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub Alinha_Header()
        Try
            ' Runs in Load before any data is bound, so it relies on designer columns with these
            ' names; a missing name ends the routine in the catch.
            dgv_Pesquisa.Columns("DT_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_ATRASO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("VL_SALDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("X_VISUALIZA_FLUXO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' With auto-generation off, binding the SELECT * result adds no extra columns, and
            ' only the designer columns are shown.
            dgv_Pesquisa.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
#End Region

#Region "BarraMenu"
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        ' The search key is sent through the keyboard instead of calling Pesquisar directly, so
        ' the button and the key share the KeyDown path.
        Try
            '--> Dispara Evento KeyDown
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Executar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Executar.Click
        ' Saving and closing both happen inside Selecionar; nothing happens when the grid is
        ' empty.
        Try
            '--> Chama rotina para Selecionar Dados
            Call Selecionar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            '--> Encerra a Tela
            Me.Close()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            '--> Informações da Tabela no Banco de Dados
            Call Informacao_Tabelas(Me, "TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO", "TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' --> Desmarco Todos os Títulos
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub btn_Nenhum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Nenhum.Click
        Try
            ' The status goes to the main form's bar, while Pesquisar uses this form's own bar.
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            ' Clears the flag for all of this user's rows directly in the database. The reload
            ' that follows discards any grid edits not yet saved.
            CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO SET X_VISUALIZA_FLUXO = 0 WHERE CD_USUARIO = " & Codigo_Usuario)

            '--> Pesquisa novamente
            Call Pesquisar()
            ' Set only after the reload, so a failure leaves the waiting message in place.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' --> Marco Todos os Títulos
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub btn_Todos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Todos.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            ' Same flow as unmark-all, but sets the flag to 1 for all of the user's rows.
            CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO SET X_VISUALIZA_FLUXO = 1 WHERE CD_USUARIO = " & Codigo_Usuario)

            '--> Pesquisa novamente
            Call Pesquisar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
#End Region

#Region "Formulario - Botoes / Funçoes / Teclas Presionadas"
    Private Sub frm_Pesq_Rel_Financeiro_Fluxo_Caixa_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            '--> Limpa a Variaveis de Controle
            frm_Nome = String.Empty
            ' Cleared so the next form that opens does not inherit this form as its caller.
            frm_Chamou = String.Empty

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub frm_Pesq_Rel_Financeiro_Fluxo_Caixa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Only the configured search key without Shift starts a search; other keys pass through
        ' untouched.
        Try
            '--> Captura os eventos dos botões precionados e não precionado com o Shift
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Call Pesquisar()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub frm_Pesq_Rel_Financeiro_Fluxo_Caixa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            '--> Elimina o Sinal de [Return]
            Select Case Asc(e.KeyChar)
                ' Enter is marked handled so the form does not act on it.
                Case Keys.Return
                    '--> Tecla Precionada é o ENTER
                    e.Handled = True
                    Exit Sub
                ' Escape closes the form the same way as the exit button.
                Case Keys.Escape
                    Call Me.Close()

                Case Else
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub frm_Pesq_Rel_Financeiro_Fluxo_Caixa_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            '--> Carrega as Imagens do Formulário
            Call Carrega_Imagens()

            '--> Carrega todas as Dicas de Funções no Botões
            Call Dicas_BarraMenu(Me, Nav_Bar)

            '--> Carrega todas as Configurações do Formulário
            Call Carrega_Configuracoes_Formulario(Me)

            '--> Chamada para debugar mais facilmente
            If frm_Chamou = "" Then
                ' Repeats the caller check from Pesquisar, because Shown fires after Load's search
                ' has already run.
                frm_Chamou = frm_Nome
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Load runs before Shown, so the headers are aligned and the first search runs before the
    ''' icons and form settings are loaded.
    ''' </summary>
    Private Sub frm_Pesq_Rel_Financeiro_Fluxo_Caixa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '--> Alinho os Textos
        Call Alinha_Header()

        '--> Inicia a Apresentação do Pesquisar
        Call Pesquisar()
    End Sub

#End Region

End Class
