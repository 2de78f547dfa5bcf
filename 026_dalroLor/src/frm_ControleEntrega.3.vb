' Code-behind for a delivery-control search form: it loads defaults, lets the user fill filter
' fields, checks those fields against the database, and starts a search. Each lookup field follows
' one pattern: a KeyPress handler filters typed characters, the search key or a button opens a
' lookup form that gets a reference back to this form, and a Validating handler checks every
' semicolon-separated code with an ADODB query, marking failures through the main form's
' ErrorProvider. The Load handler must run first, because it sets the database context, the shared
' connection on the two entry recordsets and the default dates and branch. The search button needs
' at least one filled filter field and no pending error marks.
Imports System.ComponentModel
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Ninject

Partial Public Class frm_ControleEntrega
    Inherits System.Windows.Forms.Form

#Region " Variáveis "


#End Region

#Region " Botões Padrões "

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click

        Try

            ' Simulates a key press instead of calling code directly, so the click goes through
            ' whatever key handling the form has for that key; the braces are SendKeys syntax for
            ' named keys such as {F1}.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            ' Every handler in this form reports errors the same way: the exception text plus the
            ' name of the running method, found by reflection.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click

        Try

            ' Same approach as the info button, using the key code stored for closing.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Runs when the form loads, so every lookup and search handler below can rely on the context,
    ''' connection and defaults it sets.
    ''' </summary>
    Private Sub frm_Comissao_Manutencao_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' Created before the Try block and tied to this form; nothing else refers to the variable
        ' here.
        Dim tabOrder As New TabOrderManager(Me)

        Try

            ' Resolves the database context from the Ninject kernel instead of creating it
            ' directly.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            Alinha_Header()

            ' Only configures the recordset; it is not opened here. CursorLocation 3 is ADO's
            ' client-side cursor, which also makes RecordCount reliable.
            With TbEntrega
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            With TbEntregaItens
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            ' Both date filters default to today, so a fresh form already has filled filter
            ' fields.
            txt_Data_Inicial.Text = Now.Date
            txt_Data_Final.Text = Now.Date

            txt_Lancamento.Focus()

            Me.ed_Filial.Text = Codigo_Filial
            ' The branch description is looked up with a WHERE clause built from the code just
            ' written to ed_Filial, so this line depends on the assignment above it.
            Me.lbl_Filial.Text = Busca_Campo_Tabela("", Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & ed_Filial.Text, "", "")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Filial_Click(sender As System.Object, e As System.EventArgs) Handles btn_Filial.Click

        Try

            ' frm_Nome and frmControleEntrega tell the lookup form which form opened it and give
            ' it a reference to this form.
            frm_Nome = Me.Name

            Dim frm As New frm_PesqFilial

            frm.frmControleEntrega = Me
            ' Only the branch lookup also receives the current field text, through txt_DescCampo,
            ' before it opens.
            txt_DescCampo = ed_Filial.Text

            ' The second argument is the name under which Centra_Pesquisa opens the lookup form;
            ' the other lookup buttons follow the same pattern with their own names.
            Centra_Pesquisa(frm, "frm_Filial", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub ed_Filial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ed_Filial.KeyDown

        Try

            ' The configured search key opens the same lookup as the button; the KeyEventArgs is
            ' passed on as the button's EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub ed_Filial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
        ' The typed character becomes its integer code, goes through NumerosP, and is turned back
        ' into a character. The branch field is the only one that uses NumerosP instead of
        ' Numeros.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Serie_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Serie.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Serie_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Serie_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Serie.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks each code in the field. Example: "12;34" splits into "12" and "34" and each is
    ''' queried. If both exist, the label shows "SELEÇÃO MULTIPLA"; if 34 is missing, the error icon
    ''' is set and focus stays in the field.
    ''' </summary>
    Private Sub txt_Serie_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Serie.Validating

        Try

            ' Clears any error mark left by an earlier attempt before checking again.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando série."
            ' Lets the status bar text repaint before the queries run on the UI thread.
            Application.DoEvents()

            Dim X() As String

            ' An empty field splits into one empty string, which is not numeric, so the label is
            ' cleared and validation passes without an error.
            X = txt_Serie.Text.Split(";")

            For Each Val As String In X

                ' Only numeric entries are queried, so the value joined into the SQL is always
                ' numeric text.
                If IsNumeric(Val) Then
                    Application.DoEvents()

                    Dim Tb As New ADODB.Recordset, Sql As String

                    With Tb
                        .ActiveConnection = CnBanco
                        .CursorLocation = 3

                        Sql = "SELECT DS_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = " & Val
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb, Sql)
                        Sql = ""
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Nenhuma Série com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        ElseIf Not e.Cancel Then

                            ' X.Count is the number of entries in the whole list, not the number
                            ' found, so any list with a separator shows the multiple-selection
                            ' text.
                            If X.Count > 1 Then
                                lbl_Serie.Text = "SELEÇÃO MULTIPLA"
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            Else
                                lbl_Serie.Text = .Fields("DS_SERIE").Value
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            End If

                        End If

                        ' The recordset is closed and released for every entry, because a new one
                        ' is created on each pass of the loop.
                        .Close()
                        Tb = Nothing
                    End With

                Else
                    ' A non-numeric entry clears the label even in a list; for "5;x" the label
                    ' ends empty after "5" set it.
                    lbl_Serie.Text = ""
                End If

            Next

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Serie_Click(sender As System.Object, e As System.EventArgs) Handles btn_Serie.Click

        Try

            frm_Nome = Me.Name

            Dim frm As New frm_PesqFilial_Serie_NF

            ' The lookup form gets a reference to this form so it can hand its selection back.
            frm.frmControleEntrega = Me

            Centra_Pesquisa(frm, "frm_Filial_Serie_NF", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub tx_Cliente_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Cliente.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Cliente_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub tx_Cliente_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cliente.KeyPress
        ' Unlike the numeric fields, the client field passes its character to Letras with the flag
        ' True.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    ''' <summary>
    ''' Same pattern as the series check. Only codes found in SEL_CLIENTES with X_CLIENTE = 1 and
    ''' X_ATIVO = 1 count as valid, so an inactive client code is rejected.
    ''' </summary>
    Private Sub tx_Cliente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cliente.Validating

        Try

            Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
            Application.DoEvents()

            Dim X() As String

            X = txt_Cliente.Text.Split(";")

            For Each Val As String In X

                If IsNumeric(Val) Then
                    Application.DoEvents()
                    Dim Tb As New ADODB.Recordset, Sql As String
                    With Tb
                        .ActiveConnection = CnBanco
                        .CursorLocation = 3
                        Sql = "SELECT DS_ENTIDADE FROM DBO.SEL_CLIENTES WHERE (X_CLIENTE = 1) AND (X_ATIVO = 1) AND (CD_ENTIDADE = " & Val & ")"
                        ' Sql is cleared right after the recordset is opened, as in the other
                        ' lookups.
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb, Sql) : Sql = ""

                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Registro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        ElseIf Not e.Cancel Then

                            If X.Count > 1 Then
                                lbl_Cliente.Text = "SELEÇÃO MULTIPLA"
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            Else
                                lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            End If

                        End If
                        .Close()
                        Tb = Nothing
                    End With
                Else
                    lbl_Cliente.Text = ""
                End If

            Next

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cliente_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cliente.Click

        Try

            frm_Nome = Me.Name

            Dim frm As New frm_PesqEntidades

            frm.frmControleEntrega = Me

            Centra_Pesquisa(frm, "frm_Clientes", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Natureza_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Natureza.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Natureza_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the series check. A code is valid only if it has CD_TRANSACAO = 2 and
    ''' belongs to the current Codigo_Empresa, so a code from another company fails.
    ''' </summary>
    Private Sub txt_Natureza_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Natureza.Validating

        Try

            Provider_Erro(frm_Principal.ErrorProvider, txt_Natureza, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
            Application.DoEvents()

            Dim X() As String

            X = txt_Natureza.Text.Split(";")

            For Each Val As String In X

                If IsNumeric(Val) Then
                    Application.DoEvents()
                    Dim Tb As New ADODB.Recordset, Sql As String
                    With Tb
                        .ActiveConnection = CnBanco
                        .CursorLocation = 3
                        Sql = "SELECT DS_CME FROM DBO.TBL_CME WHERE (CD_CME = " & Val & ") AND (CD_TRANSACAO = 2) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb, Sql)
                        Sql = ""

                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Natureza, "Nenhum Registro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        ElseIf Not e.Cancel Then

                            If X.Count > 1 Then
                                lbl_Natureza.Text = "SELEÇÃO MULTIPLA"
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Natureza, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            Else
                                lbl_Natureza.Text = .Fields("DS_CME").Value
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Natureza, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            End If

                        End If
                        .Close()
                        Tb = Nothing
                    End With
                Else
                    lbl_Natureza.Text = ""
                End If

            Next

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Natureza_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Natureza.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btn_Natureza_Click(sender As System.Object, e As System.EventArgs) Handles btn_Natureza.Click

        Try

            frm_Nome = Me.Name

            Dim frm As New frm_PesqCME

            frm.frmControleEntrega = Me

            Centra_Pesquisa(frm, "frm_CME", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The date fields use the same character filter as the numeric codes.
    ''' </summary>
    Private Sub txt_Data_Inicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Data_Inicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Data_Final_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Data_Final.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty start date is accepted. Otherwise Format_Data receives the text box itself as well
    ''' as its text, and a False result keeps focus in the field.
    ''' </summary>
    Private Sub txt_Data_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Data_Inicial.Validating

        Try

            If Trim(txt_Data_Inicial.Text) <> "" Then
                If Not Format_Data(txt_Data_Inicial, txt_Data_Inicial.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same rule as the start date: empty is accepted, and a False result from Format_Data cancels
    ''' leaving the field.
    ''' </summary>
    Private Sub txt_Data_Final_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Data_Final.Validating

        Try

            If Trim(txt_Data_Final.Text) <> "" Then
                If Not Format_Data(txt_Data_Final, txt_Data_Final.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' One handler covers both the start document number and the entry-number field.
    ''' </summary>
    Private Sub txt_Documento_Inicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Documento_Inicial.KeyPress, txt_Lancamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Documento_Final_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Documento_Final.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Returns True as soon as any TextBox or ComboBox directly inside Panel1 has text and is
    ''' marked with AccessibleDescription "isFiltro". Controls inside nested containers are not
    ''' checked. ctl is untyped, so Text and AccessibleDescription are read through late binding.
    ''' </summary>
    Private Function ValidarCamposFiltroBusca() As Boolean
        For Each ctl In Panel1.Controls
            If TypeOf ctl Is TextBox OrElse TypeOf ctl Is ComboBox Then
                ' A filled field without the "isFiltro" marker does not count as a filter.
                If ctl.Text <> "" AndAlso ctl.AccessibleDescription = "isFiltro" Then
                    Return True
                End If
            End If
        Next

        Return False
    End Function

    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click

        Try
            ' Pesquisar runs only if some marked filter field has text and Verifica_ErrorProvider
            ' returns False for this form and the main ErrorProvider.
            If ValidarCamposFiltroBusca() AndAlso Not Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                Call Pesquisar()
            Else
                ' The same message appears whether no filter is filled or the error check returned
                ' True.
                Call Mensagem_Padrao("Por gentileza utilize ao menos um dos filtros para prosseguir com sua pesquisa.", Mensagens.msgStop)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Sub

End Class
