' Code-lookup fields on the services form: focus handlers show and clear field prompts, KeyPress
' handlers pass each typed character through a Funcoes helper, and Validating handlers look up the
' typed code in the database and show its description beside the box or an error icon. Search
' buttons, and the configured search key in some boxes, first write a key made from the form name
' plus a field suffix into shared Variaveis state. Only then do they open a search or rule form,
' so that value is in place before the form opens. Database errors inside a handler go to
' Procedures.Trata_Erros, tagged with the handler's own name found by reflection.
Imports System.ComponentModel

Imports ADODB

Partial Public Class frm_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the typed managerial account code for the current company
    ''' (Variaveis.Codigo_Empresa). On a match it copies DS_CONTA_GERENCIAL into the label and
    ''' clears the error icon. With no match it shows an error and cancels validation, so focus
    ''' stays in the box until a valid code is typed.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Saida_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Gerencial_Saida.Validating
        Try
            ' When the box text equals Variaveis.txt_DescCampo, validation ends here: no query
            ' runs and the label and error icon stay as they were.
            If Me.txt_Conta_Gerencial_Saida.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' IsNumeric returns False for an empty box, so clearing the field goes to the Else
            ' branch, which empties the description label and the error icon instead of querying.
            If IsNumeric(Me.txt_Conta_Gerencial_Saida.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial Saída."
                ' Lets the status bar repaint its waiting message before the query below blocks
                ' the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim vRs_Tabela As New ADODB.Recordset
                With vRs_Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO fill the recordset locally, so RecordCount
                    ' below holds the real row count and can be tested against zero.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim vSql As String
                    ' The code is added to the SQL without quotes, as a number. For example, with
                    ' "15" in the box and company 1 the filter reads CD_CONTA_GERENCIAL = 15 AND
                    ' CD_EMPRESA = 1.
                    vSql = "SELECT DS_CONTA_GERENCIAL FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = " & Me.txt_Conta_Gerencial_Saida.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
                    ' The handler's own name and the form name go with the query, so
                    ' Abrir_RecordSet knows which handler opened the recordset.
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, vRs_Tabela, vSql)
                    vSql = String.Empty
                    ' Only the first row's description is used. If more than one row matched, the
                    ' others are ignored.
                    If Not .RecordCount = 0 Then
                        Me.lbl_Conta_Gerencial_Saida.Text = .Fields("DS_CONTA_GERENCIAL").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Gerencial_Saida, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Gerencial_Saida, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Setting Cancel keeps focus on the box, so the user can't tab past an
                        ' unknown code.
                        e.Cancel = True
                    End If
                    .Close()
                End With
                vRs_Tabela = Nothing
            Else
                ' For a non-numeric or empty entry, the old description is wiped and any earlier
                ' error icon is removed, so a stale label can't stay next to a changed code.
                Me.lbl_Conta_Gerencial_Saida.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Gerencial_Saida, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Any exception in the lookup is reported instead of being raised. e.Cancel is left
            ' untouched in that case, so focus can still leave the box.
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the managerial account search. The "_Saida" suffix on the shared Variaveis.frm_Nome
    ''' key separates this entry field from other account fields that use the same search form.
    ''' </summary>
    Private Sub btn_Conta_Gerencial_Saida_Click(sender As Object, e As EventArgs) Handles btn_Conta_Gerencial_Saida.Click
        Try
            ' This must be assigned before Centra_Pesquisa is called, because the shared variable
            ' is the only context passed along. The search call itself gets only empty or False
            ' arguments.
            Variaveis.frm_Nome = Me.Name & "_Saida"

            'Chama a Pesquisa
            Call Procedures.Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The four IRRF/CSLL rule fields below each follow the same pattern: GotFocus shows a prompt
    ''' through ComFocus, LostFocus calls SemFocus, and the button sets Variaveis.frm_Chamou before
    ''' opening frm_Regra.
    ''' </summary>
    Private Sub txt_Regra_Valor_IRRF_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_IRRF.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Regra_Valor_IRRF, "Regra Valor do IRRF.", 0)
    End Sub
    Private Sub txt_Regra_Valor_IRRF_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_IRRF.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Regra_Valor_IRRF, 1)
    End Sub
    ''' <summary>
    ''' No Try block here, unlike the search buttons: any exception from
    ''' Centra_Pesquisa_Sem_Maximizar reaches the caller of the event.
    ''' </summary>
    Private Sub btn_Regra_Valor_IRRF_Click(sender As Object, e As EventArgs) Handles btn_Regra_Valor_IRRF.Click
        'Chama o Formulario do proprio BD
        Variaveis.frm_Chamou = Me.Name & "_Regra_Valor_IRRF" 'O Conteudo será enviado ao Filho(tela a ser Chamada)
        ' All four rule buttons open the same frm_Regra. Only the suffix written to
        ' Variaveis.frm_Chamou just before this call tells one field from another.
        Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub
    Private Sub txt_Regra_Base_Calculo_IRRF_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Base_Calculo_IRRF.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Regra_Base_Calculo_IRRF, "Regra Base de Cálculo IRRF.", 0)
    End Sub
    Private Sub txt_Regra_Base_Calculo_IRRF_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Base_Calculo_IRRF.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Regra_Base_Calculo_IRRF, 1)
    End Sub
    Private Sub btn_Regra_Base_Calculo_IRRF_Click(sender As Object, e As EventArgs) Handles btn_Regra_Base_Calculo_IRRF.Click
        'Chama o Formulario do proprio BD
        Variaveis.frm_Chamou = Me.Name & "_Regra_Base_Calculo_IRRF" 'O Conteudo será enviado ao Filho(tela a ser Chamada)
        Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub
    Private Sub txt_Regra_Base_Calculo_CSLL_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Base_Calculo_CSLL.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Regra_Base_Calculo_CSLL, "Regra Base Valor do CSLL.", 0)
    End Sub
    Private Sub txt_Regra_Base_Calculo_CSLL_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Base_Calculo_CSLL.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Regra_Base_Calculo_CSLL, 1)
    End Sub
    Private Sub btn_Regra_Base_Calculo_CSLL_Click(sender As Object, e As EventArgs) Handles btn_Regra_Base_Calculo_CSLL.Click
        'Chama o Formulario do proprio BD
        Variaveis.frm_Chamou = Me.Name & "_Regra_Base_Calculo_CSLL" 'O Conteudo será enviado ao Filho(tela a ser Chamada)
        Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub
    Private Sub txt_Regra_Valor_CSLL_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_CSLL.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Regra_Valor_CSLL, "Regra Valor do CSLL.", 0)
    End Sub
    Private Sub txt_Regra_Valor_CSLL_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_CSLL.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Regra_Valor_CSLL, 1)
    End Sub
    Private Sub btn_Regra_Valor_CSLL_Click(sender As Object, e As EventArgs) Handles btn_Regra_Valor_CSLL.Click
        'Chama o Formulario do proprio BD
        Variaveis.frm_Chamou = Me.Name & "_Regra_Valor_CSLL" 'O Conteudo será enviado ao Filho(tela a ser Chamada)
        Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub
    ''' <summary>
    ''' The method names say CSS while the Handles clause binds them to txt_Regra_Valor_CSLL_Retido.
    ''' The Handles clause decides which control raises the event, not the method name.
    ''' </summary>
    Private Sub txt_Regra_Valor_CSS_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_CSLL_Retido.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Regra_Valor_CSLL_Retido, "Regra Valor do CSLL - Retido.", 0)
    End Sub
    Private Sub txt_Regra_Valor_CSS_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_CSLL_Retido.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Regra_Valor_CSLL_Retido, 1)
    End Sub
    Private Sub btn_Regra_Valor_CSLL_Retido_Click(sender As Object, e As EventArgs) Handles btn_Regra_Valor_CSLL_Retido.Click
        'Chama o Formulario do proprio BD
        Variaveis.frm_Chamou = Me.Name & "_Regra_Valor_CSLL_Retido" 'O Conteudo será enviado ao Filho(tela a ser Chamada)
        Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub
    Private Sub txt_Regra_Valor_CSS_Retido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_Valor_CSLL_Retido.KeyPress
        ' Of the rule fields, only the retained-CSLL box filters keystrokes, replacing each typed
        ' character with the result of Funcoes.Letras called with False.
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Filiais_GotFocus(sender As Object, e As EventArgs) Handles txt_Filiais.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Filiais, "Código da Filial.", 0)
    End Sub
    Private Sub txt_Filiais_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filiais.KeyPress
        ' The semicolon is let through unchanged so several branch codes can be typed in one box.
        ' Every other key is sent as its character code to Funcoes.Numeros, and the result is
        ' turned back into a char.
        If e.KeyChar <> ";" Then e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Filiais_LostFocus(sender As Object, e As EventArgs) Handles txt_Filiais.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Filiais, 1)
    End Sub
    Private Sub txt_Filiais_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filiais.Validating
        ' The branch list is checked by Funcoes.VerificaCadastrosFiliais, and its returned text
        ' becomes the error message. An empty string clears the icon. Cancel is never set, so
        ' focus can leave even with an error shown.
        Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filiais, Funcoes.VerificaCadastrosFiliais(Me.txt_Filiais.Text), ErrorIconAlignment.MiddleLeft)
    End Sub

    ''' <summary>
    ''' The last ComFocus argument here is 1, while the managerial account and tax situation fields
    ''' pass 0.
    ''' </summary>
    Private Sub txt_Dacon_Tipo_Credito_PisCofins_GotFocus(sender As Object, e As EventArgs) Handles txt_Dacon_Tipo_Credito_PisCofins.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Dacon_Tipo_Credito_PisCofins, "Código do CFOP para ECF.", 1)
    End Sub
    Private Sub txt_Dacon_Tipo_Credito_PisCofins_LostFocus(sender As Object, e As EventArgs) Handles txt_Dacon_Tipo_Credito_PisCofins.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Dacon_Tipo_Credito_PisCofins, 1)
    End Sub
    Private Sub txt_Dacon_Tipo_Credito_PisCofins_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Dacon_Tipo_Credito_PisCofins.KeyPress
        ' The dot is let through unchanged, so dotted table codes can be typed. Every other key
        ' goes through Funcoes.Numeros.
        If Not e.KeyChar = "." Then e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Dacon_Tipo_Credito_PisCofins_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Dacon_Tipo_Credito_PisCofins.KeyDown
        Try
            ' Pressing the key stored in Variaveis.Cd_Campo_Pesq opens the same search as the
            ' button. The KeyEventArgs is passed on as plain EventArgs.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Dacon_Tipo_Credito_PisCofins_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the typed code against SEL_SPED and accepts only codes whose first six characters are
    ''' 4.3.06, 4.3.07 or 4.3.09. This is the opposite of the debit field, which accepts every code
    ''' outside those three prefixes.
    ''' </summary>
    Private Sub txt_Dacon_Tipo_Credito_PisCofins_Validating(sender As Object, e As CancelEventArgs) Handles txt_Dacon_Tipo_Credito_PisCofins.Validating
        Try
            If Me.txt_Dacon_Tipo_Credito_PisCofins.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(Me.txt_Dacon_Tipo_Credito_PisCofins.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Crédito Pis/Cofins."
                System.Windows.Forms.Application.DoEvents()

                Dim vSql As String
                ' The code is compared as a quoted string. The first condition also rules out rows
                ' with an empty CD_TABELA_SPED.
                vSql = "(CD_TABELA_SPED <> '') AND (CD_TABELA_SPED = '" & Me.txt_Dacon_Tipo_Credito_PisCofins.Text & "')"
                vSql = vSql & " AND (SUBSTRING(CD_TABELA_SPED, 1, 6) = '4.3.06' OR SUBSTRING(CD_TABELA_SPED, 1, 6) = '4.3.07' OR SUBSTRING(CD_TABELA_SPED, 1, 6) = '4.3.09')"

                Dim vRs_Tabela As New ADODB.Recordset
                With vRs_Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    If .State = 1 Then .Close()
                    ' The filter built above is wrapped in one more pair of parentheses, which
                    ' gives SELECT DS_TABELA_SPED FROM DBO.SEL_SPED WHERE ((...) AND (...)).
                    vSql = "SELECT DS_TABELA_SPED FROM DBO.SEL_SPED WHERE (" & vSql & ")"
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, vRs_Tabela, vSql)
                    vSql = String.Empty
                    If Not .RecordCount = 0 Then
                        Me.lbl_Dacon_Tipo_Credito_PisCofins.Text = .Fields("DS_TABELA_SPED").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Dacon_Tipo_Credito_PisCofins, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Dacon_Tipo_Credito_PisCofins, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' A code that exists in SEL_SPED but falls outside the credit prefixes
                        ' also ends here, with the same "no record" message.
                        e.Cancel = True
                    End If
                    .Close()
                End With
                vRs_Tabela = Nothing
            Else
                Me.lbl_Dacon_Tipo_Credito_PisCofins.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Dacon_Tipo_Credito_PisCofins, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the SPED table search. The suffix written here spells "Pis_Cofins" with an underscore,
    ''' unlike the control name "PisCofins", so anything that compares this key must use this exact
    ''' spelling.
    ''' </summary>
    Private Sub btn_Dacon_Tipo_Credito_PisCofins_Click(sender As Object, e As EventArgs) Handles btn_Dacon_Tipo_Credito_PisCofins.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Dacon_Tipo_Credito_Pis_Cofins"

            'Chama a Pesquisa
            Call Procedures.Centra_Pesquisa(frm_PesqSPED, "", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The debit field repeats the credit field's handlers. The difference is its prefix filter,
    ''' and the suffix written to Variaveis.frm_Nome.
    ''' </summary>
    Private Sub txt_Dacon_Tipo_Debito_PisCofins_GotFocus(sender As Object, e As EventArgs) Handles txt_Dacon_Tipo_Debito_PisCofins.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Dacon_Tipo_Debito_PisCofins, "Código do CFOP para ECF.", 1)
    End Sub
    Private Sub txt_Dacon_Tipo_Debito_PisCofins_LostFocus(sender As Object, e As EventArgs) Handles txt_Dacon_Tipo_Debito_PisCofins.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Dacon_Tipo_Debito_PisCofins, 1)
    End Sub
    Private Sub txt_Dacon_Tipo_Debito_PisCofins_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Dacon_Tipo_Debito_PisCofins.KeyPress
        ' Same key handling as the credit field: the dot is let through and every other key goes
        ' through Funcoes.Numeros.
        If Not e.KeyChar = "." Then e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Dacon_Tipo_Debito_PisCofins_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Dacon_Tipo_Debito_PisCofins.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Dacon_Tipo_Debito_PisCofins_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The status text says "Crédito" although this is the debit field. Only the prefix condition
    ''' below differs from the credit lookup.
    ''' </summary>
    Private Sub txt_Dacon_Tipo_Debito_PisCofins_Validating(sender As Object, e As CancelEventArgs) Handles txt_Dacon_Tipo_Debito_PisCofins.Validating
        Try
            If Me.txt_Dacon_Tipo_Debito_PisCofins.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(Me.txt_Dacon_Tipo_Debito_PisCofins.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Crédito Pis/Cofins."
                System.Windows.Forms.Application.DoEvents()

                Dim vSql As String
                vSql = "(CD_TABELA_SPED <> '') AND (CD_TABELA_SPED = '" & Me.txt_Dacon_Tipo_Debito_PisCofins.Text & "')"
                vSql = vSql & " AND (SUBSTRING(CD_TABELA_SPED, 1, 6) <> '4.3.06' AND SUBSTRING(CD_TABELA_SPED, 1, 6) <> '4.3.07' AND SUBSTRING(CD_TABELA_SPED, 1, 6) <> '4.3.09')"

                Dim vRs_Tabela As New ADODB.Recordset
                With vRs_Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    vSql = "SELECT DS_TABELA_SPED FROM DBO.SEL_SPED WHERE (" & vSql & ")"
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, vRs_Tabela, vSql)
                    vSql = String.Empty
                    If Not .RecordCount = 0 Then
                        Me.lbl_Dacon_Tipo_Debito_PisCofins.Text = .Fields("DS_TABELA_SPED").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Dacon_Tipo_Debito_PisCofins, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Dacon_Tipo_Debito_PisCofins, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    End If
                    .Close()
                End With
                vRs_Tabela = Nothing
            Else
                Me.lbl_Dacon_Tipo_Debito_PisCofins.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Dacon_Tipo_Debito_PisCofins, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Dacon_Tipo_Debito_PisCofins_Click(sender As Object, e As EventArgs) Handles btn_Dacon_Tipo_Debito_PisCofins.Click
        Try
            ' The debit search uses the same frm_PesqSPED form as the credit search. The
            ' "_Dacon_Tipo_Debito_Pis_Cofins" key is the only thing that tells the two apart.
            Variaveis.frm_Nome = Me.Name & "_Dacon_Tipo_Debito_Pis_Cofins"

            'Chama a Pesquisa
            Call Procedures.Centra_Pesquisa(frm_PesqSPED, "", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The outgoing PIS/COFINS tax situation field has a prompt, a search key, a digit filter, a
    ''' lookup and a search button. Unlike the account lookup, its lookup doesn't filter by company.
    ''' </summary>
    Private Sub txt_Dacon_SitTributaria_PIS_COFINS_Saida_GotFocus(sender As Object, e As EventArgs) Handles txt_Dacon_SitTributaria_PIS_COFINS_Saida.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Dacon_SitTributaria_PIS_COFINS_Saida, "Código da Situação Tributária PIS/COFINS.", 0)
    End Sub
    Private Sub txt_Dacon_SitTributaria_PIS_COFINS_Saida_LostFocus(sender As Object, e As EventArgs) Handles txt_Dacon_SitTributaria_PIS_COFINS_Saida.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Dacon_SitTributaria_PIS_COFINS_Saida, 1)
    End Sub
    Private Sub txt_Dacon_SitTributaria_PIS_COFINS_Saida_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Dacon_SitTributaria_PIS_COFINS_Saida.KeyDown
        Try
            ' The configured search key opens the same frm_PesqPadrao search as the button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Dacon_SitTributaria_PIS_COFINS_Saida_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Dacon_SitTributaria_PIS_COFINS_Saida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Dacon_SitTributaria_PIS_COFINS_Saida.KeyPress
        ' Unlike the SPED fields, no character is let through unchanged: every key, dots included,
        ' goes through Funcoes.Numeros.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Looks up the outgoing tax situation code in TBL_MATERIAIS_SITTRIBUTARIA_PIS_COFINS and shows
    ''' its description. An unknown numeric code cancels validation. Non-numeric or empty input
    ''' clears the label and the error icon.
    ''' </summary>
    Private Sub txt_Dacon_SitTributaria_PIS_COFINS_Saida_Validating(sender As Object, e As CancelEventArgs) Handles txt_Dacon_SitTributaria_PIS_COFINS_Saida.Validating
        Try
            If Me.txt_Dacon_SitTributaria_PIS_COFINS_Saida.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(Me.txt_Dacon_SitTributaria_PIS_COFINS_Saida.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação Tributária PIS/COFINS Saída."
                System.Windows.Forms.Application.DoEvents()
                Dim vRs_Tabela As New ADODB.Recordset
                With vRs_Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim vSql As String
                    ' The code is compared as an unquoted number with no company condition. For
                    ' example, "50" gives WHERE CD_SITTRIBUTARIA_PIS_COFINS = 50.
                    vSql = "SELECT DS_SITTRIBUTARIA_PIS_COFINS FROM DBO.TBL_MATERIAIS_SITTRIBUTARIA_PIS_COFINS WHERE CD_SITTRIBUTARIA_PIS_COFINS = " & Me.txt_Dacon_SitTributaria_PIS_COFINS_Saida.Text
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, vRs_Tabela, vSql)
                    vSql = String.Empty
                    If Not .RecordCount = 0 Then
                        Me.lbl_Dacon_SitTributaria_PIS_COFINS_Saida.Text = .Fields("DS_SITTRIBUTARIA_PIS_COFINS").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Dacon_SitTributaria_PIS_COFINS_Saida, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Dacon_SitTributaria_PIS_COFINS_Saida, "Nenhuma Situação Tributária com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Focus stays in the box until the code matches a row or the entry is made
                        ' non-numeric.
                        e.Cancel = True
                    End If
                    .Close()
                End With
                vRs_Tabela = Nothing
            Else
                Me.lbl_Dacon_SitTributaria_PIS_COFINS_Saida.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Dacon_SitTributaria_PIS_COFINS_Saida, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the generic frm_PesqPadrao search, not a table-specific form. The suffix on
    ''' Variaveis.frm_Nome is the only value set here that marks this as the outgoing tax situation
    ''' field.
    ''' </summary>
    Private Sub btn_Dacon_SitTributaria_PIS_COFINS_Saida_Click(sender As Object, e As EventArgs) Handles btn_Dacon_SitTributaria_PIS_COFINS_Saida.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Dacon_SitTributaria_PIS_COFINS_Saida"

            'Chama a Pesquisa
            Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The incoming tax situation field shares the outgoing field's prompt text and ComFocus
    ''' argument. Only its focus, search-key and key-filter handlers appear here.
    ''' </summary>
    Private Sub txt_Dacon_SitTributaria_PIS_COFINS_Entrada_GotFocus(sender As Object, e As EventArgs) Handles txt_Dacon_SitTributaria_PIS_COFINS_Entrada.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Dacon_SitTributaria_PIS_COFINS_Entrada, "Código da Situação Tributária PIS/COFINS.", 0)
    End Sub
    Private Sub txt_Dacon_SitTributaria_PIS_COFINS_Entrada_LostFocus(sender As Object, e As EventArgs) Handles txt_Dacon_SitTributaria_PIS_COFINS_Entrada.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Dacon_SitTributaria_PIS_COFINS_Entrada, 1)
    End Sub
    Private Sub txt_Dacon_SitTributaria_PIS_COFINS_Entrada_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Dacon_SitTributaria_PIS_COFINS_Entrada.KeyDown
        Try
            ' This calls btn_Dacon_SitTributaria_PIS_COFINS_Entrada_Click, which is referenced
            ' here but defined elsewhere in the class. Any change to its name must be matched
            ' here.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Dacon_SitTributaria_PIS_COFINS_Entrada_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Dacon_SitTributaria_PIS_COFINS_Entrada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Dacon_SitTributaria_PIS_COFINS_Entrada.KeyPress
        ' As with the outgoing field, every keystroke, with no exception, is replaced by the
        ' result of Funcoes.Numeros on its character code.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
