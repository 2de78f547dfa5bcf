' Handles the lookup fields of the purchases report filter form, where each code box has the same
' cycle. Keystrokes are filtered, a search key or button opens a lookup form, and on Validating
' the typed code is checked against the database. A match puts its description in a label beside
' the box; no match sets an error icon on frm_Principal.ErrorProvider and cancels validation, so
' focus stays in the box. Three lookups run ADODB recordsets on ConexaoBd.CnBanco, the request
' lookup goes through the Compras service, and the department lookup goes through a repository.
' Before another form opens, the shared values Variaveis.frm_Nome and Variaveis.Codigo_Pesquisado
' are set, and the status bar text is updated before each query.
Imports ADODB
Imports System.ComponentModel
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Negocios.Faturamento.Cadastros

Partial Public Class frm_Rel_Compras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves a typed management account code to its description for the current company,
    ''' cancelling validation when no row matches.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Gerencial.Validating
        Try

            ' Text equal to the shared Variaveis.txt_DescCampo ends validation at once, leaving
            ' the label and the error icon as they were.
            If txt_Conta_Gerencial.Text = Variaveis.txt_DescCampo Then
            Exit Sub
            End If

            ' Only numeric text reaches the query, because the code is concatenated into the SQL
            ' as a bare number. Non-numeric text, including an empty box, falls through without
            ' touching the label or the error icon.
            If IsNumeric(txt_Conta_Gerencial.Text) = True Then


                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                Dim Rst_Conta_Gerencial As New Recordset
                With Rst_Conta_Gerencial
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount an actual row count. A server-side
                    ' forward-only cursor reports -1, so the zero test below would not catch an
                    ' empty result.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Try
                    ' The company filter makes the same account code resolve only within
                    ' Variaveis.Codigo_Empresa. Account 10 of another company gives RecordCount 0
                    ' here.
                    Dim Str_Sql As String = "SELECT DS_CONTA_GERENCIAL FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL " &
                                         "WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial.Text &
                                         " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Conta_Gerencial, Str_Sql)
                    Str_Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Nenhum Registro com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Cancelling Validating keeps focus in the box until a code that exists is
                        ' typed or the text is changed.
                        e.Cancel = True
                    Else
                        lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                        ' The recordset is closed whether the query succeeds or throws. Any
                        ' exception then continues to the outer Catch.
                        Fechar_Recordset(Rst_Conta_Gerencial)
                    End Try
                    Rst_Conta_Gerencial = Nothing
                End With
            End If

        Catch ex As Exception
            ' Errors are reported through Trata_Erros with the handler name appended. e.Cancel is
            ' not set on this path, so focus can leave the box.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Gerencial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Gerencial.Click
        Try
            ' Mid keeps at most the first 15 characters of the form name. A name such as
            ' frm_Rel_Compras has exactly 15, so it passes whole. The value is set before
            ' Centra_Pesquisa, so it is in place when the lookup form opens.
            Variaveis.frm_Nome = Mid(Me.Name, 1, 15)
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Usuario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Usuario.GotFocus
        Call ComFocus(Me, txt_Usuario, "Código da Conta Gerencial.", 1)
    End Sub

    Private Sub txt_Usuario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Usuario.LostFocus
        Call SemFocus(Me, txt_Usuario, 1)
    End Sub

    ''' <summary>
    ''' Pressing the key stored in Variaveis.Cd_Campo_Pesq acts like clicking the lookup button. The
    ''' KeyEventArgs is passed where EventArgs is expected, which works because it derives from
    ''' EventArgs.
    ''' </summary>
    Private Sub txt_Usuario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Usuario.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Usuario_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Usuario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Usuario.KeyPress
        ' The typed character goes to Numeros by its numeric code, and the code returned is
        ' converted back and replaces the keystroke. The box therefore holds whatever Numeros lets
        ' through.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup cycle as the management account, resolving a user code to DS_USUARIO.
    ''' </summary>
    Private Sub txt_Usuario_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Usuario.Validating
        Try

            If txt_Usuario.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Usuario.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Usuário."
                Application.DoEvents()

                Dim Rst_Usuario As New Recordset
                With Rst_Usuario
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Try
                    ' Unlike the account lookup, this query has no company filter, so user codes
                    ' are matched across the whole table.
                    Dim Str_Sql As String = "SELECT DS_USUARIO FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & txt_Usuario.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Usuario, Str_Sql)
                    Str_Sql = String.Empty

                    ' RecordCount is a real count only because of the client-side cursor set
                    ' above.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario, "Nenhum Registro com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Usuario.Text = .Fields("DS_USUARIO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    Finally
                        ' Closing in Finally releases the recordset even when Abrir_RecordSet or
                        ' the field read throws.
                        Fechar_Recordset(Rst_Usuario)
                    End Try
                    Rst_Usuario = Nothing
                End With
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Usuario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Usuario.Click
        Try
            ' The suffix tells this lookup apart from the others on the form. With a 15-character
            ' form name the value becomes frm_Rel_Compras_Usuarios.
            Variaveis.frm_Nome = Mid(Me.Name, 1, 15) & "_Usuarios"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Usuarios", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Comprador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Comprador.GotFocus
        Call ComFocus(Me, txt_Comprador, "Nome do Comprador.", 0)
    End Sub

    Private Sub txt_Comprador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Comprador.KeyPress
        ' Unlike the numeric boxes, the character goes to Letras directly, with False as its
        ' second argument.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Comprador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Comprador.LostFocus
        Call SemFocus(Me, txt_Comprador, 1)
    End Sub

    ''' <summary>
    ''' Opens the form registration screen for this form's own record, located by its name in
    ''' TBL_FORMULARIOS.
    ''' </summary>
    Private Sub btn_Abrir_Programa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Abrir_Programa.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário - Log."
            Application.DoEvents()

            ' Busca_Campo_Tabela returns the CD_FORMULARIO column as a string for the row whose
            ' DS_NOMEFORM equals Me.Name.
            Dim Cd_Formulario As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, String.Empty, "CD_FORMULARIO", "TBL_FORMULARIOS", "DS_NOMEFORM = '" & Me.Name & "'", "", "")
            ' Any non-numeric result is replaced with 0, so the comparison below falls to the "not
            ' found" message instead of failing.
            If Not IsNumeric(Cd_Formulario) Then
                Cd_Formulario = 0
            End If

            ' Cd_Formulario is a String compared with a number through implicit conversion. "12"
            ' becomes 12 and opens the screen, while "0" shows the message.
            If Cd_Formulario > 0 Then

                ' Both shared values are set before CentraMDIFilho opens frm_Formularios as a
                ' child of frm_Principal, so they are in place when it loads.
                Variaveis.Codigo_Pesquisado = Cd_Formulario
                Variaveis.frm_Nome = "CHAMOU_CADASTRO"
                Call CentraMDIFilho(frm_Principal, frm_Formularios, 8)

            Else
                MsgBox("Programa não Encontrado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Entidade.GotFocus
        Call ComFocus(Me, txt_Tipo_Entidade, "Código do Entidade.", 1)
    End Sub


    Private Sub txt_Tipo_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Entidade.LostFocus
        Call SemFocus(Me, txt_Tipo_Entidade, 1)
    End Sub

    Private Sub txt_Tipo_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Entidade.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Tipo_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Resolves an entity type code to DS_TIPO. Unlike the account and user boxes, non-numeric text
    ''' clears the label and the error icon.
    ''' </summary>
    Private Sub txt_Tipo_Entidade_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Entidade.Validating
        Try

            If txt_Tipo_Entidade.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Tipo_Entidade.Text) = True Then


                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Entidade."
                Application.DoEvents()

                Dim Rst_Tipo_Entidade As New Recordset
                With Rst_Tipo_Entidade
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Try
                    ' The code is concatenated unquoted, which is why the query runs only after
                    ' IsNumeric accepts the text.
                    Dim Str_Sql As String = "SELECT DS_TIPO FROM DBO.TBL_ENTIDADES_TIPO WHERE CD_TIPO = " & txt_Tipo_Entidade.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Tipo_Entidade, Str_Sql)
                    Str_Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Entidade, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' The cancel keeps focus on the box while the error icon explains why.
                        e.Cancel = True
                    Else
                        lbl_Tipo_Entidade.Text = .Fields("DS_TIPO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Entidade, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                        Fechar_Recordset(Rst_Tipo_Entidade)
                    End Try
                    Rst_Tipo_Entidade = Nothing
                End With
            Else
                ' An empty box fails IsNumeric, so clearing it lands here and wipes both the
                ' description and any earlier error.
                lbl_Tipo_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Entidade, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Tipo_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tipo_Entidade.Click
        Try
            ' With a 15-character form name this yields frm_Rel_Compras_Tipo_Entidade, naming the
            ' field the lookup targets.
            Variaveis.frm_Nome = Mid(Me.Name, 1, 15) & "_Tipo_Entidade"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Tipos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NrDocumento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento.GotFocus
        Call ComFocus(Me, txt_NrDocumento, "Número do Documento.", 1)
    End Sub

    Private Sub txt_NrDocumento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento.LostFocus
        Call SemFocus(Me, txt_NrDocumento, 1)
    End Sub

    ''' <summary>
    ''' The document number box has no validation or lookup, only the digit filter and focus
    ''' handling.
    ''' </summary>
    Private Sub txt_NrDocumento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Ordem_Servico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ordem_Servico.GotFocus
        Call ComFocus(Me, txt_Ordem_Servico, "Código da Ordem de Serviço.", 1)
    End Sub

    Private Sub txt_Ordem_Servico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ordem_Servico.LostFocus
        Call SemFocus(Me, txt_Ordem_Servico, 1)
    End Sub

    Private Sub txt_Ordem_Servico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Ordem_Servico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Ordem_Servico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Ordem_Servico.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Ordem_Servico_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves a service order code through the SEL_ORDEM_SERVICO view and shows its client and
    ''' issue date.
    ''' </summary>
    Private Sub txt_Ordem_Servico_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Ordem_Servico.Validating
        Try


            If txt_Ordem_Servico.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Ordem_Servico.Text) = True Then


                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Serviço."
                Application.DoEvents()

                Dim Rst_Ordem_Servico As New Recordset
                With Rst_Ordem_Servico
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Try
                    ' The order code is matched on CD_ORDEM with no company filter.
                    Dim Str_Sql As String = "SELECT CD_CLIENTE, DS_CLIENTE, DT_EMISSAO FROM DBO.SEL_ORDEM_SERVICO WHERE CD_ORDEM = " & txt_Ordem_Servico.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Ordem_Servico, Str_Sql)
                    Str_Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "Nenhum Registro com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The client name and issue date are joined with a space, for example a
                        ' client "ACME" and a date give "ACME" followed by that date, formatted by
                        ' Value's default string conversion.
                        lbl_Ordem_Servico.Text = .Fields("DS_CLIENTE").Value & " " & .Fields("DT_EMISSAO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                        Fechar_Recordset(Rst_Ordem_Servico)
                    End Try
                    Rst_Ordem_Servico = Nothing
                End With
            Else
                ' As with the entity type, non-numeric or empty text clears the label and the
                ' error icon.
                lbl_Ordem_Servico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ordem_Servico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ordem_Servico.Click
        Try
            ' This tag is a fixed literal rather than built from Me.Name like the other lookups.
            ' Its suffix reads Ordem_Compra although the field holds a service order.
            Variaveis.frm_Nome = "frm_Rel_Compras_Ordem_Compra"
            Call Centra_Pesquisa(frm_PesqOrdem_Servico, "frm_Ordem_Servico", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Solicitacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Solicitacao.Click
        Try
            ' The full form name is used here with no Mid truncation and no suffix.
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCompras_Solicitacao, "frm_Compras_Cotacao", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Solicitacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Solicitacao.GotFocus
        Call ComFocus(Me, txt_Solicitacao, "Código da Solicitação.", 1)
    End Sub

    Private Sub txt_Solicitacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Solicitacao.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Solicitacao_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Solicitacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Solicitacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Resolves a purchase request code through the Compras service instead of an ADODB recordset
    ''' and shows its requester.
    ''' </summary>
    Private Sub txt_Solicitacao_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Solicitacao.Validating
        Try

            If txt_Solicitacao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Solicitacao.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Solicitação."
                Application.DoEvents()

                ' A new service is built over ConexaoBd.ConexaoEmpresarial() on every validation.
                Dim repositorioCompras As New Mivorio.Empresarial.Servico.Compras(ConexaoBd.ConexaoEmpresarial())
                ' CInt throws OverflowException for numeric text beyond the Int32 range, such as
                ' 3000000000. The Catch below then reports it without cancelling validation.
                Dim solicitacao As ComprasSolicitacao = repositorioCompras.Buscar(Of ComprasSolicitacao)(CInt(txt_Solicitacao.Text))

                ' Buscar returning Nothing is treated as "no such request", which sets the error
                ' and keeps focus.
                If Not IsNothing(solicitacao) Then
                    lbl_Solicitacao.Text = $"SOLICITANTE: {solicitacao.dsSolicitante}"
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Solicitacao, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Solicitacao, "Nenhum Registro com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                End If

            Else
                lbl_Solicitacao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Solicitacao, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Departamento_KeyDown(ByVal sender As System.Object, ByVal keyEvent As System.Windows.Forms.KeyEventArgs) Handles txt_Departamento.KeyDown
        Try
            If keyEvent.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Departamento_Click(sender, keyEvent)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Departamento_KeyPress(ByVal sender As System.Object, ByVal keyPressEvent As System.Windows.Forms.KeyPressEventArgs) Handles txt_Departamento.KeyPress
        keyPressEvent.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(keyPressEvent.KeyChar)))
    End Sub

    ''' <summary>
    ''' Resolves a department code and, when it has a budget balance, appends the available amount
    ''' to the label.
    ''' </summary>
    Private Sub txt_Departamento_Validating(sender As Object, cancelEvent As CancelEventArgs) Handles txt_Departamento.Validating
        Try
            ' An emptied box clears the label first. The text then fails IsNumeric, so the handler
            ' ends with a blank label and no query.
            If String.IsNullOrEmpty(txt_Departamento.Text) Then
                lbl_Departamento.Text = String.Empty
            End If

            If txt_Departamento.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Departamento.Text) Then
                ' No DoEvents follows this status text, unlike the ADODB lookups above.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Departamento."

                ' Convert.ToInt32 throws for numeric text outside the Int32 range. The exception
                ' goes to the Catch and validation is not cancelled.
                Dim departamento = _departamentoServicoRepositorio.BuscarDepartamentoSaldoDisponivelPorId(Convert.ToInt32(txt_Departamento.Text))
                If departamento IsNot Nothing Then
                    lbl_Departamento.Text = $"{departamento.DescricaoDepartamento}"

                    ' The suffix depends on ValorSaldoDepartamento, but the figure shown is
                    ' ValorDisponivel. A balance of 0 shows only the description. A balance of 500
                    ' with ValorDisponivel 120.5 and 2 decimals shows "Description - Saldo
                    ' Disponível (120.50)", with separators following the current culture.
                    If departamento.ValorSaldoDepartamento > 0 Then
                        lbl_Departamento.Text += $" - Saldo Disponível ({FormatNumber(departamento.ValorDisponivel, ObterNumeroCasasDecimaisValorUnitario())})"
                    End If

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "Nenhum departamento encontrado.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    ' A department that is not found keeps focus in the box, as with the other
                    ' lookups.
                    cancelEvent.Cancel = True
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the department registration screen, preloading the typed code when there is one.
    ''' </summary>
    Private Sub lab_Departamento_LinkClicked(ByVal sender As System.Object, ByVal linkLabelEvent As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lab_Departamento.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        ' Codigo_Pesquisado is written only for numeric text. Otherwise it keeps whatever an
        ' earlier screen left in it.
        If IsNumeric(txt_Departamento.Text) Then
            Variaveis.Codigo_Pesquisado = CLng(txt_Departamento.Text)
        End If
        ' Both shared values are set before CentraMDIFilho opens frm_Departamentos, so the child
        ' form finds them when it loads.
        Call CentraMDIFilho(frm_Principal, frm_Departamentos, 0)
    End Sub

End Class
