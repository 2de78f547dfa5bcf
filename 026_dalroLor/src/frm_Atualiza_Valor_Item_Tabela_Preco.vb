' Lets the user pick a price table by code, check it against the database and then run the
' price-value update for it. Shown records the caller's name from the shared frm_Nome before the
' lookup button overwrites it, and Executar passes that name on to Atualizar_Valores_Tabela_Preco.
' The price-table field is checked in Validating, which queries active rows in TBL_TABELA_PRECOS
' and shows the description in a label. Closing by key, button or window resets the shared caller
' variables.
Imports System.ComponentModel
Imports ADODB


Public Class frm_Atualiza_Valor_Item_Tabela_Preco

    ''' <summary>
    ''' Name of the form that opened this screen, captured in Shown and passed to the update
    ''' routine.
    ''' </summary>
    Dim frm_Chamou_Tela As String = ""

#Region "Carrega Imagens"
    ''' <summary>
    ''' Takes the toolbar icons from the main form's shared image list, so the buttons match that
    ''' list's ordering.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "FormClosed"
    ''' <summary>
    ''' Clears the shared caller variables so the next screen does not inherit this form's context.
    ''' </summary>
    Private Sub frm_Atualiza_Valor_Item_Tabela_Preco_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Variaveis.frm_Nome = ""
            Variaveis.frm_Chamou = ""
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "frm_Atualiza_Valor_Item_Tabela_Preco_KeyDown"
    ''' <summary>
    ''' Closes on the configured exit key, but only when Shift is not held.
    ''' </summary>
    Private Sub frm_Atualiza_Valor_Item_Tabela_Preco_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "frm_Atualiza_Valor_Item_Tabela_Preco_KeyPress"
    ''' <summary>
    ''' Compares the character code with Keys values: code 13 (Enter) moves to the next control
    ''' through Enter_Tab, and code 27 (Escape) closes the form.
    ''' </summary>
    Private Sub frm_Atualiza_Valor_Item_Tabela_Preco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Select Case Asc(e.KeyChar)
                Case Keys.Enter
                    Enter_Tab(Me, e)
                Case Keys.Escape
                    Me.Close()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "frm_Atualiza_Valor_Item_Tabela_Preco_Load"
    Private Sub frm_Atualiza_Valor_Item_Tabela_Preco_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Resets the shared search result, so a value left over from an earlier lookup screen
            ' is not used here.
            Codigo_Pesquisado = 0

            'Imagens da Barra de Menu
            Carrega_Imagens()

            'Coloca as Dicas na Barra de Menu
            Dicas_BarraMenu(Me, bar_Menu)

            'Carrega Configurações
            Carrega_Configuracoes_Formulario(Me)

            ' Called last, after the configuration has been applied to the form's controls.
            Cria_TxtFoco(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "frm_Atualiza_Valor_Item_Tabela_Preco_Shown"
    ''' <summary>
    ''' Runs before the user can press the lookup button, which overwrites frm_Nome with this form's
    ''' name. Reading it here keeps the real caller.
    ''' </summary>
    Private Sub frm_Atualiza_Valor_Item_Tabela_Preco_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            'Salva o Chamou Anterior
            frm_Chamou_Tela = frm_Nome
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botões do Menu..."
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the configured exit key instead of calling Close, so the button follows the
            ' same path as the keyboard shortcut in KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "txt_Tabela_Preco_GotFocus"
    Private Sub txt_Tabela_Preco_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela_Preco.GotFocus
        ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", 1)
    End Sub
#End Region

#Region "txt_Tabela_Preco_LostFocus"
    Private Sub txt_Tabela_Preco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela_Preco.LostFocus
        SemFocus(Me, txt_Tabela_Preco, 1)
    End Sub
#End Region

#Region "txt_Tabela_Preco_KeyDown"
    Private Sub txt_Tabela_Preco_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tabela_Preco.KeyDown
        Try
            ' The configured search key opens the same lookup as the button next to the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Tabela_Preco_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "txt_Tabela_Preco_KeyPress"
    Private Sub txt_Tabela_Preco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress
        ' Each typed character code goes through Numeros, and its result replaces the key, which
        ' filters what the code field accepts.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
#End Region

#Region "txt_Tabela_Preco_Validating"
    Private Sub txt_Tabela_Preco_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tabela_Preco.Validating
        Try

            'Se Estiver Vazio Sai Fora...
            If txt_Tabela_Preco.Text = txt_DescCampo Then : Exit Sub : End If

            'Valida Campo TabelaPreco
            If IsNumeric(txt_Tabela_Preco.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                ' Lets the status-bar message paint before the blocking query.
                Application.DoEvents()

                Dim Rst As New Recordset
                Dim vSql As String
                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor gives a real RecordCount, which the zero test below
                    ' depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The code is formatted with the invariant culture, so it always uses a dot.
                    ' For example, "12" becomes 12 and is written as 12, whatever the Windows
                    ' locale.
                    vSql = "SELECT " _
                         & "DS_TABELA_PRECO " _
                         & "FROM DBO.TBL_TABELA_PRECOS " _
                         & "WHERE CD_TABELA_PRECO = " & CDbl(txt_Tabela_Preco.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) _
                         & " AND X_ATIVO = 1 "

                    'Abri o Recordset
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, vSql)
                    ' The SQL text is cleared once the recordset is open.
                    vSql = ""

                End With
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in the field until a code for an active table is
                    ' entered.
                    e.Cancel = True
                Else
                    lbl_Tabela_Preco.Text = Rst.Fields("DS_TABELA_PRECO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)

                End If
                ' The recordset is closed in both branches before it is released.
                Rst.Close()
                Rst = Nothing

            Else
                ' Text that is not numeric only clears the label and the error, and focus is still
                ' allowed to leave.
                lbl_Tabela_Preco.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "btn_Tabela_Preco_Click"
    Private Sub btn_Tabela_Preco_Click(sender As Object, e As EventArgs) Handles btn_Tabela_Preco.Click
        Try
            ' Sets the shared caller name to this form, so the search screen knows where to return
            ' its choice.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqTabela_Preco, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Executar..."
    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        ' Sends the field text as it is, including the empty placeholder. The form closes only
        ' when the update returns True, so after a failure the user can correct the code and try
        ' again.
        If Atualizar_Valores_Tabela_Preco(frm_Chamou_Tela, False, txt_Tabela_Preco.Text) Then
            Me.Close()
        End If
    End Sub
#End Region

End Class
