' Handles the input events for the lookup fields of the frm_Filial form: a current-account code,
' four accounting history codes and the filial code itself. Each lookup box follows the same
' cycle. GotFocus and LostFocus hand the box to ComFocus and SemFocus, and KeyPress routes every
' typed character through Numeros. KeyDown on the key held in Variaveis.Cd_Campo_Pesq runs the
' matching search button, and Validating queries the shared ConexaoBd.CnBanco connection to fill
' the paired label. Search buttons write Variaveis.frm_Nome before opening a search form, and the
' filial lookup writes Variaveis.Codigo_Pesquisado before calling Localizar, so those shared
' values must be set before those calls.
Imports ADODB

Partial Public Class frm_Filial
    Inherits System.Windows.Forms.Form

#Region " Codigo Padrao "
    ''' <summary>
    ''' Runs when focus leaves the box. Empty or non-numeric text is accepted: it clears the label
    ''' and the error icon and does not cancel. A numeric code is looked up in
    ''' TBL_FINANCEIRO_CONTA_CORRENTE with no active-flag filter, and a miss sets e.Cancel so focus
    ''' stays in the box until the code is corrected.
    ''' </summary>
    Private Sub txt_Conta_Caixa_Recebimentos_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Caixa_Recebimentos.Validating
        Try
            ' ** Se o Campo Não Foi Alterado Sai do Rotina. **
            If txt_Conta_Caixa_Recebimentos.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Conta_Caixa_Recebimentos.Text) = True Then
                    ' The status text is set and DoEvents pumps pending window messages so the
                    ' message can paint before the synchronous query holds the UI thread.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Recebimentos."
                    Application.DoEvents()
                    ' Rstemp and rsInfo are two references to one recordset object.
                    ' Abrir_RecordSet receives Rstemp while the results are read through rsInfo,
                    ' and that works because both names point at the same instance.
                    Dim Rstemp As Recordset = New RecordsetClass
                    Dim rsInfo As Recordset
                    Dim sql As String
                    ' CRIA UM RECORDSET CLIENTE/SERVIDOR
                    rsInfo = Rstemp
                    rsInfo.ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real row count. With a
                    ' server-side forward-only cursor ADO can report -1, and the zero test below
                    ' would then send a missing code down the found branch.
                    rsInfo.CursorLocation = CursorLocationEnum.adUseClient
                    ' The IsNumeric test above keeps non-numeric text out of this concatenated
                    ' statement. For text "15" the statement ends in "CD_CONTA_CORRENTE = 15".
                    sql = "SELECT DS_CONTA_CORRENTE FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = " & txt_Conta_Caixa_Recebimentos.Text
                    ' Passes the current method name and the form name along with the recordset
                    ' and SQL. The recordset must be open when this returns, because RecordCount
                    ' is read next.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rstemp, sql)
                    sql = String.Empty
                    ' ** Se Não Existir Reg. Cadastrado Com Este Código Sai ***
                    If rsInfo.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Caixa_Recebimentos, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The first row's description fills the label, and passing an empty
                        ' message to Provider_Erro clears any earlier icon.
                        lbl_Conta_Caixa_Recebimentos.Text = rsInfo.Fields("DS_CONTA_CORRENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Caixa_Recebimentos, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' Reached on both the found and not-found paths, so the recordset is closed
                    ' whichever branch ran.
                    rsInfo.Close()
                    Rstemp = Nothing
                    rsInfo = Nothing
                Else
                    ' Non-numeric text, including an empty box, clears the description and any
                    ' earlier error without cancelling, so this field may be left blank.
                    lbl_Conta_Caixa_Recebimentos.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Caixa_Recebimentos, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            ' Every handler reports failures the same way: the exception message plus the running
            ' method's name, taken through reflection, together with the form name. The exception
            ' is not rethrown and e.Cancel is not set, so a failed lookup lets focus move on.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the form name plus "_Recebimento_Caixa" into the shared Variaveis.frm_Nome and only
    ''' then opens frm_PesqFinanceiro_Conta_Corrente. The order puts the value in place before
    ''' Centra_Pesquisa runs.
    ''' </summary>
    Private Sub btn_Conta_Caixa_Recebimentos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Conta_Caixa_Recebimentos.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Recebimento_Caixa"
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ' ** Retira o Fundo da Coluna Onde o Usuário Está ***
    Private Sub txt_Historico_Recebimentos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico_Recebimentos.GotFocus
        ' Passes the form, the box and a hint text. The trailing 0 here pairs with the 1 passed to
        ' SemFocus when focus leaves.
        ComFocus(Me, txt_Historico_Recebimentos, "Código do Histórico de Recebimentos à Vista.", 0)
    End Sub
    ' *** Traz o Fundo da Coluna Onde o Usuário Está (Teclou TAB) ***
    Private Sub txt_Historico_Recebimentos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico_Recebimentos.LostFocus
        SemFocus(Me, txt_Historico_Recebimentos, 1)
    End Sub

    ' *** Verifica ENTER para PESQUISA de Colunas Caso Solicitado ***
    Private Sub txt_Historico_Recebimentos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico_Recebimentos.KeyDown
        Try
            ' ** Se For a Tecla F5 = Pesquisa Chama Rotina de Pesquisa, Passando o Forms e a Caixa Texto a ser Pesquisada ***
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Historico_Recebimentos_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ' *** Aceita Apenas NÚMEROS na Coluna ***
    Private Sub txt_Historico_Recebimentos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico_Recebimentos.KeyPress
        ' The pressed character's code goes through Numeros, and the code it returns replaces the
        ' character, so what reaches the box is decided entirely by Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ' *** Faz a Consistencia na Coluna ***
    Private Sub txt_Historico_Recebimentos_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico_Recebimentos.Validating
        ' This code is required, but the empty case only shows the error icon and returns without
        ' setting e.Cancel, so focus can still leave a blank box.
        Try
            ' *** Se o Campo Não Foi Preecnhido e é Obrigatório, Mensagem de Erro! ***
            If txt_Historico_Recebimentos.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Recebimentos, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                ' Assigning an empty string to an already empty box changes nothing visible. The
                ' label keeps whatever description it showed before.
                txt_Historico_Recebimentos.Text = ""
                Exit Sub
            End If
            ' ** Se o Campo Não Foi Alterado Sai do Rotina. **
            If txt_Historico_Recebimentos.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Historico_Recebimentos.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil Recebimentos."
                    Application.DoEvents()
                    Dim Rstemp As Recordset = New RecordsetClass
                    Dim rsInfo As Recordset
                    Dim sql As String
                    ' CRIA UM RECORDSET CLIENTE/SERVIDOR
                    rsInfo = Rstemp
                    rsInfo.ActiveConnection = ConexaoBd.CnBanco
                    rsInfo.CursorLocation = CursorLocationEnum.adUseClient
                    ' The X_ATIVO = 1 filter makes an inactive history code fail the same way as a
                    ' missing one. For text "30" the WHERE clause reads CD_HISTORICO = 30 AND
                    ' X_ATIVO = 1.
                    sql = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico_Recebimentos.Text & " AND X_ATIVO = 1"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rstemp, sql)
                    sql = String.Empty
                    ' ** Se Não Existir Reg. Cadastrado Com Este Código Sai ***
                    If rsInfo.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Recebimentos, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus here until an active, existing code or
                        ' non-numeric text is entered.
                        e.Cancel = True
                    Else
                        lbl_Historico_Recebimentos.Text = rsInfo.Fields("DS_HISTORICO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Recebimentos, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    rsInfo.Close()
                    Rstemp = Nothing
                    rsInfo = Nothing
                Else
                    ' Only non-empty, non-numeric text gets here, because empty text already
                    ' returned. It clears the label and the icon without cancelling.
                    lbl_Historico_Recebimentos.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Recebimentos, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens frm_PesqPadrao with an empty second argument, whereas the juros and desconto buttons
    ''' pass "frm_Contabil_Historicos". The frm_Nome suffix is the other value that differs among
    ''' the history searches.
    ''' </summary>
    Private Sub btn_Historico_Recebimentos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Recebimentos.Click
        Try
            ' ** Troca o Nome Exibido na Janela de Pesquisa ***
            Variaveis.frm_Nome = Me.Name & "_Historico_RecebimentosAVista_Historicos"
            Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ' *** Retira o Fundo da Coluna Onde o Usuário Está ***
    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Try
            ' Same ComFocus call as the history boxes, but wrapped in Try so a failure is reported
            ' through Trata_Erros.
            ComFocus(Me, txt_Codigo, "Código da Filial.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Same Numeros filter as the history boxes. Typed characters are swapped for whatever code
        ' Numeros returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ' *** Traz o Fundo da Coluna Onde o Usuário Está (Teclou TAB) ***
    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Try
            SemFocus(Me, txt_Codigo, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the typed code in TBL_EMPRESAS_FILIAIS. It never cancels and never shows an error
    ''' icon, so an unknown code stays in the box as typed.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' ** Se o Campo Não Foi Alterado Sai do Rotina. **
            If txt_Codigo.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Codigo.Text) = True Then
                    ' The recordset is created before the status message here, unlike the other
                    ' lookups. Either order gives the same result.
                    Dim Rstemp As Recordset = New RecordsetClass
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                    Application.DoEvents()
                    Dim rsInfo As Recordset
                    Dim sql As String
                    ' CRIA UM RECORDSET CLIENTE/SERVIDOR
                    rsInfo = Rstemp
                    rsInfo.ActiveConnection = ConexaoBd.CnBanco
                    rsInfo.CursorLocation = CursorLocationEnum.adUseClient
                    ' Only CD_FILIAL is selected, because the query just confirms the code exists.
                    ' For text "3" the clause is (CD_FILIAL = 3).
                    sql = "SELECT CD_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE (CD_FILIAL = " & txt_Codigo.Text & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rstemp, sql)
                    sql = String.Empty
                    ' On a hit the stored CD_FILIAL goes into the shared
                    ' Variaveis.Codigo_Pesquisado, and Localizar runs only after that. Localizar
                    ' takes no arguments, so this assignment is the value set for it here.
                    If rsInfo.RecordCount > 0 Then
                        Variaveis.Codigo_Pesquisado = rsInfo.Fields("CD_FILIAL").Value
                        Localizar()
                    End If
                    rsInfo.Close()
                    Rstemp = Nothing
                    rsInfo = Nothing
                End If
            End If
            ' Reached after the lookup or after non-numeric text, and it replaces the "Aguarde..."
            ' message. The history and account handlers do not reset the status, so their waiting
            ' message stays after they finish.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ' *** Retira o Fundo da Coluna Onde o Usuário Está ***
    Private Sub txt_Historico_Juros_Rec_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico_Juros_Rec.GotFocus
        ' The hint text shown for this box is the string passed here, so it is the place to change
        ' what the user sees on entry.
        Call ComFocus(Me, txt_Historico_Juros_Rec, "Código do Histórico de Descontos de Recebimentos.", 0)
    End Sub
    ' *** Traz o Fundo da Coluna Onde o Usuário Está (Teclou TAB) ***
    Private Sub txt_Historico_Juros_Rec_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico_Juros_Rec.LostFocus
        Call SemFocus(Me, txt_Historico_Juros_Rec, 1)
    End Sub
    ' *** Verifica ENTER para PESQUISA de Colunas Caso Solicitado ***
    Private Sub txt_Historico_Juros_Rec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico_Juros_Rec.KeyDown
        Try
            ' ** Se For a Tecla F5 = Pesquisa Chama Rotina de Pesquisa, Passando o Forms e a Caixa Texto a ser Pesquisada ***
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Historico_Juros_Rec_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ' *** Aceita Apenas NÚMEROS na Coluna ***
    Private Sub txt_Historico_Juros_Rec_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico_Juros_Rec.KeyPress
        ' Same Numeros substitution as the other lookup boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ' *** Faz a Consistencia na Coluna ***
    Private Sub txt_Historico_Juros_Rec_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico_Juros_Rec.Validating
        Try
            ' *** Se o Campo Não Foi Preecnhido e é Obrigatório, Mensagem de Erro! ***
            If txt_Historico_Juros_Rec.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Juros_Rec, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' ** Se o Campo Não Foi Alterado Sai do Rotina. **
            If txt_Historico_Juros_Rec.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Historico_Juros_Rec.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil Rec. Juros."
                    Application.DoEvents()
                    Dim Rstemp As Recordset = New RecordsetClass
                    Dim rsInfo As Recordset
                    Dim sql As String
                    ' CRIA UM RECORDSET CLIENTE/SERVIDOR
                    rsInfo = Rstemp
                    rsInfo.ActiveConnection = ConexaoBd.CnBanco
                    rsInfo.CursorLocation = CursorLocationEnum.adUseClient
                    ' Inactive codes fail here too. For text "41" the clause is CD_HISTORICO = 41
                    ' AND X_ATIVO = 1.
                    sql = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico_Juros_Rec.Text & " AND X_ATIVO = 1"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rstemp, sql)
                    sql = String.Empty
                    ' ** Se Não Existir Reg. Cadastrado Com Este Código Sai ***
                    If rsInfo.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Juros_Rec, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the juros box until the code is valid.
                        e.Cancel = True
                    Else
                        ' The found description replaces the label text and the error icon is
                        ' cleared.
                        lbl_Historico_Juros_Rec.Text = rsInfo.Fields("DS_HISTORICO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Juros_Rec, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    rsInfo.Close()
                    Rstemp = Nothing
                    rsInfo = Nothing
                Else
                    ' Non-numeric text clears the juros description without cancelling.
                    lbl_Historico_Juros_Rec.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Juros_Rec, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets frm_Nome to the form name plus "_Juros_Recebimentos_Historicos" first. It then opens
    ''' frm_PesqPadrao with "frm_Contabil_Historicos" as the second argument.
    ''' </summary>
    Private Sub btn_Historico_Juros_Rec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Juros_Rec.Click
        Try
            ' ** Troca o Nome Exibido na Janela de Pesquisa ***
            Variaveis.frm_Nome = Me.Name & "_Juros_Recebimentos_Historicos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ' *** Retira o Fundo da Coluna Onde o Usuário Está ***
    Private Sub txt_Historico_Desconto_Rec_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico_Desconto_Rec.GotFocus
        ' This box shows the same hint string as the receipts history box, because the text passed
        ' here is identical.
        Call ComFocus(Me, txt_Historico_Desconto_Rec, "Código do Histórico de Recebimentos à Vista.", 0)
    End Sub
    ' *** Traz o Fundo da Coluna Onde o Usuário Está (Teclou TAB) ***
    Private Sub txt_Historico_Desconto_Rec_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico_Desconto_Rec.LostFocus
        Call SemFocus(Me, txt_Historico_Desconto_Rec, 1)
    End Sub
    ' *** Verifica ENTER para PESQUISA de Colunas Caso Solicitado ***
    Private Sub txt_Historico_Desconto_Rec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico_Desconto_Rec.KeyDown
        Try
            ' ** Se For a Tecla F5 = Pesquisa Chama Rotina de Pesquisa, Passando o Forms e a Caixa Texto a ser Pesquisada ***
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Historico_Desconto_Rec_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ' *** Aceita Apenas NÚMEROS na Coluna ***
    Private Sub txt_Historico_Desconto_Rec_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico_Desconto_Rec.KeyPress
        ' Same Numeros substitution as the other lookup boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ' *** Faz a Consistencia na Coluna ***
    Private Sub txt_Historico_Desconto_Rec_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico_Desconto_Rec.Validating
        Try
            ' *** Se o Campo Não Foi Preecnhido e é Obrigatório, Mensagem de Erro! ***
            If txt_Historico_Desconto_Rec.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Desconto_Rec, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' ** Se o Campo Não Foi Alterado Sai do Rotina. **
            If txt_Historico_Desconto_Rec.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Historico_Desconto_Rec.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil Rec. Descontos."
                    Application.DoEvents()
                    Dim Rstemp As Recordset = New RecordsetClass
                    Dim rsInfo As Recordset
                    Dim sql As String
                    ' CRIA UM RECORDSET CLIENTE/SERVIDOR
                    rsInfo = Rstemp
                    rsInfo.ActiveConnection = ConexaoBd.CnBanco
                    rsInfo.CursorLocation = CursorLocationEnum.adUseClient
                    ' Same active-history query as the other history boxes, reading the text of
                    ' the discount box.
                    sql = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico_Desconto_Rec.Text & " AND X_ATIVO = 1"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rstemp, sql)
                    sql = String.Empty
                    ' ** Se Não Existir Reg. Cadastrado Com Este Código Sai ***
                    If rsInfo.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Desconto_Rec, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' A missing or inactive code cancels validation and keeps focus in the
                        ' discount box.
                        e.Cancel = True
                    Else
                        lbl_Historico_Desconto_Rec.Text = rsInfo.Fields("DS_HISTORICO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Desconto_Rec, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    rsInfo.Close()
                    Rstemp = Nothing
                    rsInfo = Nothing
                Else
                    ' Non-numeric text clears the discount description and the icon without
                    ' cancelling.
                    lbl_Historico_Desconto_Rec.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Desconto_Rec, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only the frm_Nome suffix "_Desconto_Recebimentos_Historicos" separates this search from the
    ''' juros one. Both open frm_PesqPadrao with "frm_Contabil_Historicos".
    ''' </summary>
    Private Sub btn_Historico_Desconto_Rec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Desconto_Rec.Click
        Try
            ' ** Troca o Nome Exibido na Janela de Pesquisa ***
            Variaveis.frm_Nome = Me.Name & "_Desconto_Recebimentos_Historicos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the receipts history handlers, the focus handlers for the payment-discount box are
    ''' wrapped in Try and report failures through Trata_Erros.
    ''' </summary>
    Private Sub txt_Historico_Desconto_Pag_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico_Desconto_Pag.GotFocus
        Try
            Call ComFocus(Me, txt_Historico_Desconto_Pag, "Código do Histórico de Descontos de Pagamentos.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Historico_Desconto_Pag_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico_Desconto_Pag.LostFocus
        Try
            Call SemFocus(Me, txt_Historico_Desconto_Pag, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ' *** Verifica ENTER para PESQUISA de Colunas Caso Solicitado ***
    Private Sub txt_Historico_Desconto_Pag_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico_Desconto_Pag.KeyDown
        Try
            ' ** Se For a Tecla F5 = Pesquisa Chama Rotina de Pesquisa, Passando o Forms e a Caixa Texto a ser Pesquisada ***
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Historico_Desconto_Pag_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Historico_Desconto_Pag_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico_Desconto_Pag.KeyPress
        ' Same Numeros substitution as the other lookup boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Payment-discount history check. It is the same required-code flow as the two receipts
    ''' history boxes and shows its own status message while querying.
    ''' </summary>
    Private Sub txt_Historico_Desconto_Pag_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico_Desconto_Pag.Validating
        Try
            ' *** Se o Campo Não Foi Preecnhido e é Obrigatório, Mensagem de Erro! ***
            If txt_Historico_Desconto_Pag.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Desconto_Pag, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' ** Se o Campo Não Foi Alterado Sai do Rotina. **
            If txt_Historico_Desconto_Pag.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Historico_Desconto_Pag.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil Pagto. Descontos."
                    Application.DoEvents()
                    Dim Rstemp As Recordset = New RecordsetClass
                    Dim rsInfo As Recordset
                    Dim sql As String
                    ' CRIA UM RECORDSET CLIENTE/SERVIDOR
                    rsInfo = Rstemp
                    rsInfo.ActiveConnection = ConexaoBd.CnBanco
                    rsInfo.CursorLocation = CursorLocationEnum.adUseClient
                    ' Same active-history query as the other history boxes, reading the
                    ' payment-discount box.
                    sql = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico_Desconto_Pag.Text & " AND X_ATIVO = 1"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rstemp, sql)
                    sql = String.Empty
                    ' ** Se Não Existir Reg. Cadastrado Com Este Código Sai ***
                    If rsInfo.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Desconto_Pag, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' A missing or inactive code cancels validation here as well.
                        e.Cancel = True
                    Else
                        lbl_Historico_Desconto_Pag.Text = rsInfo.Fields("DS_HISTORICO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Desconto_Pag, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    rsInfo.Close()
                    Rstemp = Nothing
                    rsInfo = Nothing
                Else
                    ' Non-numeric text clears the payment-discount description without cancelling.
                    lbl_Historico_Desconto_Pag.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Desconto_Pag, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the frm_Nome suffix "_Desconto_Pagamento_Historicos" before opening the same search
    ''' form used by the juros and receipts-discount buttons.
    ''' </summary>
    Private Sub btn_Historico_Desconto_Pag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Desconto_Pag.Click
        Try
            ' ** Troca o Nome Exibido na Janela de Pesquisa ***
            Variaveis.frm_Nome = Me.Name & "_Desconto_Pagamento_Historicos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
