' Handles input on the lançamentos import form, for five coded fields (client, portfolio, payment
' method, seller and nature) and the toolbar buttons. The toolbar clicks do no work themselves:
' each sends a key through SendKeys, so the action runs wherever that key is handled. Each code
' field follows the same path. KeyPress passes characters through Numeros, and the search key or
' the side button sets the shared frm_Nome and opens a search form. Validating looks the code up
' through a client-side ADO Recordset on CnBanco, fills the description label, and sets or clears
' the ErrorProvider icon. Portfolio and payment method need a numeric client code first, and
' exceptions in most handlers go to Trata_Erros with the method name.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports ADODB

Imports DataTable = System.Data.DataTable
Imports System.Reflection
Imports Mivorio.Empresarial.Negocios
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.IntegracaoBigData
Imports jalneMex

Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This is the only toolbar handler that checks its own Enabled state; when the button is
    ''' disabled it returns before any key is sent.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            If btn_Pesquisar.Enabled = False Then
                Exit Sub
            End If
            ' Busca_Descricao_Tecla turns the command code into a key name, and the braces make
            ' SendKeys treat it as a named key rather than literal text, so the click behaves like
            ' the matching keystroke.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same forwarding pattern as the search button, with no Enabled check, so the print key is
    ''' sent whenever this handler runs.
    ''' </summary>
    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Execution is forwarded as the key bound to Cd_Salvar, so running the import and saving share
    ''' one keyboard path.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Executar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Forwards the help command as its key.
    ''' </summary>
    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Forwards the Cd_InfoTab command as its key.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Exit is also just a sent key, so closing follows whatever the key handler does, not a direct
    ''' Close call.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs once the form is first displayed: it clears any leftover error icons on the five code
    ''' fields, puts the cursor in the client field when that field is usable, and then maximizes
    ''' the window.
    ''' </summary>
    Private Sub frm_Importar_Lancamentos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Passing an empty message to Provider_Erro is how this form clears an icon, and the
            ' same call with text sets one; the five calls reset state left on the shared
            ' frm_Principal.ErrorProvider.
            Call Provider_Erro(frm_Principal.ErrorProvider,
                               txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider,
                               txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider,
                               txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider,
                               txt_CME, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider,
                               txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
            ' Focus is only requested when the client field is enabled, since a disabled control
            ' cannot take focus.
            If txt_Cliente.Enabled = True Then
                txt_Cliente.Focus()
            End If
            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Carteira_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        ' ComFocus receives the form, the control, a hint text and a flag; the portfolio, payment,
        ' nature and client fields pass 1, while the seller field passes 0.
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub
    Private Sub txt_Carteira_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub
    Private Sub txt_Carteira_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' The typed character's code goes through Numeros, and whatever code comes back replaces
        ' the keystroke, so Numeros decides which characters reach the box; the same filter is
        ' used on the portfolio, payment, seller and nature fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' Pressing the key in Variaveis.Cd_Campo_Pesq opens the same search as the side
            ' button; sender and e are passed through, but the click handler does not read them.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the portfolio code when focus leaves. Only a numeric code with no matching record
    ''' sets e.Cancel and keeps focus here. A missing client clears the field, and an empty or
    ''' non-numeric code shows an error, but both of these let focus move on.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            Dim CN As Recordset

            ' A portfolio is only checked against a client. Without a numeric client code the
            ' error goes on the client field and the portfolio text is wiped, so an old code
            ' cannot stay after the client was cleared.
            If IsNumeric(txt_Cliente.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_Carteira.Text = ""
                Exit Sub
            End If

            If txt_Carteira.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
            Else
                If IsNumeric(txt_Carteira.Text) = True Then
                    ' The status text is set and DoEvents is called so the message repaints before
                    ' the blocking query runs.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                    Application.DoEvents()

                    ' A client-side cursor is used, which lets RecordCount below give a real count
                    ' to test against zero.
                    CN = New Recordset
                    With CN
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    Dim sql As String

                    ' When validarFiliaisCarteiraPagamento is on, the query text comes from
                    ' ValidarFiliaisCarteira. Otherwise the code is placed directly into the SQL
                    ' and only active portfolios (X_ATIVO = 1) match. IsNumeric must pass before
                    ' either branch, so the text inserted is numeric. A numeric value too large
                    ' for CInt throws, and Trata_Erros handles it.
                    If validarFiliaisCarteiraPagamento = True Then
                        sql = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                    Else
                        sql = "SELECT DS_CARTEIRA " &
                             "FROM DBO.TBL_FINANCEIRO_CARTEIRA " &
                             "WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                    End If
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, CN, sql)
                    sql = String.Empty
                    ' No row means the code is unknown or filtered out. The icon is set and Cancel
                    ' keeps the user in the field, but unlike the payment-method case the label
                    ' keeps its earlier text.
                    If CN.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider,
                                           txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label first gets the raw DS_CARTEIRA, and that text goes into
                        ' Get_Carteira_Autorizada with the field and client code; whatever the
                        ' function returns becomes the final label text.
                        lbl_Carteira.Text = CN.Fields("DS_CARTEIRA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider,
                                           txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                        lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)
                    End If
                    ' The recordset is closed on both the found and not-found paths; an exception
                    ' before this point jumps to the Catch and skips the close.
                    CN.Close()
                    CN = Nothing
                Else
                    lbl_Carteira.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                       txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Carteira_Click(sender As System.Object, e As System.EventArgs) Handles btn_Carteira.Click
        Try
            ' The search is refused without a numeric client, which matches the check in
            ' Validating, so a code picked from the search can always be checked against a client.
            If IsNumeric(txt_Cliente.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' frm_Nome is a shared value written before the search form opens, so it is already
            ' set when Centra_Pesquisa runs; the suffix _Carteira tells this field apart from the
            ' other searches started from this form.
            frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_FrPagto_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub
    Private Sub txt_FrPagto_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub
    Private Sub txt_FrPagto_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_FrPagto_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Works like the portfolio check: the client is required first, an empty or non-numeric code
    ''' gets an error without blocking focus, and only an unknown numeric code cancels.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            Dim CN As Recordset
            If IsNumeric(txt_Cliente.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_FrPagto.Text = ""
                Exit Sub
            End If
            If txt_FrPagto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
            Else
                If IsNumeric(txt_FrPagto.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                    Application.DoEvents()
                    CN = New Recordset
                    With CN
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    Dim sql As String
                    ' The filial-aware query is built by ValidarFiliaisFormaPagamento. It is
                    ' passed True as its second argument, where the portfolio call passes False.
                    ' The direct query accepts only active methods that also have X_SOMENTE_VENDA
                    ' = 1.
                    If validarFiliaisCarteiraPagamento = True Then
                        sql = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), True, False)
                    Else
                        sql = "SELECT DS_FORMA_PAGAMENTO " &
                             "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " &
                             "WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)"
                    End If

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, CN, sql)
                    sql = String.Empty
                    ' As with the portfolio, an unknown payment method shows the error, clears the
                    ' description and cancels, so focus stays in the field.
                    If CN.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider,
                                           txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                        lbl_FrPagto.Text = ""
                        e.Cancel = True
                    Else
                        lbl_FrPagto.Text = CN.Fields("DS_FORMA_PAGAMENTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider,
                                           txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                        ' As with the portfolio, the raw DS_FORMA_PAGAMENTO is passed with the
                        ' field and client to Get_Forma_Pagamento_Autorizada, and its return value
                        ' replaces the label.
                        lbl_FrPagto.Text = Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, txt_Cliente.Text)
                    End If
                    CN.Close()
                    CN = Nothing
                Else
                    lbl_FrPagto.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                       txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_FrPagto_Click(sender As System.Object, e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            ' The client check is repeated here so the payment-method search cannot open before a
            ' client code is in place.
            If IsNumeric(txt_Cliente.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' The _FrPagto suffix on the shared frm_Nome marks this field as the one that opened
            ' frm_PesqPadrao.
            frm_Nome = Me.Name & "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus
        ' This is the only field here that passes 0 as the last ComFocus argument; its LostFocus
        ' still passes 1 to SemFocus.
        Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub
    Private Sub txt_Vendedor_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_KeyDown(ByVal sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Vendedor_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the seller code against entities flagged as sellers. Unlike portfolio and payment
    ''' method, this check does not need a client first.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            Dim CN As Recordset
            ' A field holding Variaveis.txt_DescCampo skips the lookup and leaves the label
            ' and error icon as they were.
            If txt_Vendedor.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Vendedor.Text) = True Then
                CN = New Recordset
                Dim sql As String
                With CN
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' Get_Filtro_Entidade_Filial(Me) adds its text after X_VENDEDOR = 1, so any extra
                ' filter it returns narrows the match to the same entity lookup.
                sql = "SELECT DS_ENTIDADE " &
                      "FROM DBO.TBL_ENTIDADES " &
                      "WHERE CD_ENTIDADE = " & txt_Vendedor.Text &
                              " AND X_VENDEDOR = 1" &
                              Get_Filtro_Entidade_Filial(Me)

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, CN, sql)
                sql = String.Empty
                ' An unknown seller cancels the move and leaves lbl_Vendedor as it was; a found
                ' one fills the label from DS_ENTIDADE and clears the icon.
                If CN.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                       txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Vendedor.Text = CN.Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                      txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                End If
                CN.Close()
                CN = Nothing
            ElseIf X_Vendedor_Tela.Checked = True AndAlso frm_Importar = "frm_Notas_Faturamento" Then
                lbl_Vendedor.Text = ""
            Else
                lbl_Vendedor.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Vendedor_Click(sender As System.Object, e As System.EventArgs) Handles btn_Vendedor.Click
        Try
            frm_Nome = Me.Name & "_Vendedor"
            ' The shared entity search form is retitled before it opens, so the same form can
            ' serve other entity searches under a different caption.
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_CME.GotFocus
        Call ComFocus(Me, txt_CME, "Código da Natureza.", 0)
    End Sub
    Private Sub txt_CME_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_CME.LostFocus
        Call SemFocus(Me, txt_CME, 1)
    End Sub
    Private Sub txt_CME_KeyDown(ByVal sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CME.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_CME_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_CME_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Checks the nature (CME) code for the current company. Which query runs depends on the user
    ''' code, the stock-nature control flag and the user's group. Each query's result is read only
    ''' through DS_CME.
    ''' </summary>
    Private Sub txt_CME_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME.Validating
        Try
            Dim CN As Recordset
            If txt_CME.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_CME.Text) = True Then
                CN = New Recordset
                Dim sql As String
                With CN
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' Query choice, for example: with Codigo_Usuario 0, or with
                ' Usa_Controle_Natureza_Estoque 0, only TBL_CME filtered by company is used. With
                ' user 12, control on and Cod_Grupo_Usuario "3", the code must also be granted to
                ' group 3. If the group text is not numeric, the code must instead be granted to
                ' user 12 directly in TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.
                If Codigo_Usuario <> 0 Then
                    If Usa_Controle_Natureza_Estoque = 0 Then
                        sql = "SELECT DS_CME " &
                          "FROM DBO.TBL_CME " &
                          "WHERE (CD_CME = " & txt_CME.Text & ") " &
                          "AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    ElseIf IsNumeric(Cod_Grupo_Usuario) = True Then
                        sql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.X_II " &
                          "FROM dbo.TBL_CME INNER JOIN " &
                         "dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE ON dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME " &
                         "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_GRUPO = " & Cod_Grupo_Usuario & ") " &
                           "AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & txt_CME.Text & ") " &
                           "AND (dbo.TBL_CME.CD_EMPRESA = " & Codigo_Empresa & ")"
                    Else
                        sql = "SELECT dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.X_II " &
                          "FROM dbo.TBL_CME INNER JOIN " &
                         "dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE ON dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME " &
                         "WHERE (dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CODUSUARIO = " & Codigo_Usuario & ") " &
                           "AND (dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & txt_CME.Text & ") " &
                           "AND (dbo.TBL_CME.CD_EMPRESA = " & Codigo_Empresa & ")"
                    End If
                Else
                    sql = "SELECT DS_CME " &
                          "FROM DBO.TBL_CME " &
                          "WHERE (CD_CME = " & txt_CME.Text & ") " &
                          "AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                End If
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, CN, sql)
                sql = String.Empty
                ' An empty result here covers both an unknown code and a code the user or group
                ' has no access to, and both give the same message and cancel.
                If CN.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                       txt_CME, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_CME.Text = CN.Fields("DS_CME").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                     txt_CME, "", ErrorIconAlignment.MiddleLeft)
                End If
                CN.Close()
                CN = Nothing
            Else
                lbl_CME.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the other search buttons, this one has no Try block and sets frm_Nome to the bare
    ''' form name with no field suffix, before opening frm_PesqCME.
    ''' </summary>
    Private Sub btn_CME_Click(sender As System.Object, e As System.EventArgs) Handles btn_CME.Click
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
    End Sub

    Private Sub txt_Cliente_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Cliente.GotFocus
        ' The client field only gets the focus hint and its restore on LostFocus here. The
        ' portfolio and payment checks read its text directly whenever they run.
        Call ComFocus(Me, txt_Cliente, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Cliente_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Cliente.LostFocus
        Call SemFocus(Me, txt_Cliente, 1)
    End Sub

End Class
