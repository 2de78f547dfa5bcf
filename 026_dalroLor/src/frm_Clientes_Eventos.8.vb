' Event handlers for the client events form. Focus handlers pass each field and a hint text to
' ComFocus and SemFocus. KeyPress handlers replace each typed character with the code returned by
' Numeros or NumerosP. Validating handlers look a typed code up through ADO on the shared
' ConexaoBd.CnBanco connection, fill the dependent fields, and flag or clear an error on
' frm_Principal.ErrorProvider; setting e.Cancel keeps focus in a field whose code was not found.
' Toolbar buttons turn each click into a keystroke, and state such as the searched code, the
' caller's name and the key codes is shared through the Variaveis module.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Clientes_Eventos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A blank start time is accepted as is. Any other text goes to Funcoes.Format_Hora together
    ''' with the control, and a False result cancels validation so the user cannot leave the field.
    ''' </summary>
    Private Sub txt_Hora_Inicio_Validating(sender As Object, e As CancelEventArgs) Handles txt_Hora_Inicio.Validating

        Try

            If Trim(txt_Hora_Inicio.Text) <> "" Then

                ' Format_Hora receives both the control and its current text, so the result
                ' depends only on what it returns here, not on any further check in this handler.
                If Not Funcoes.Format_Hora(Me.txt_Hora_Inicio, txt_Hora_Inicio.Text) Then
                    e.Cancel = True
                End If

            End If

        Catch ex As Exception
            ' Every handler in this form reports errors the same way: the exception text, a line
            ' break, and the running method's name found through reflection. For example, a
            ' failure here yields the message followed by "Natureza do Evento:
            ' txt_Hora_Inicio_Validating", passed to Trata_Erros with this form's name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Hora_Termino_GotFocus(sender As Object, e As EventArgs) Handles txt_Hora_Termino.GotFocus

        Call ComFocus(Me, txt_Hora_Termino, "Hora do Término do Compromisso.", 0)

    End Sub

    Private Sub txt_Hora_Termino_LostFocus(sender As Object, e As EventArgs) Handles txt_Hora_Termino.LostFocus

        Call SemFocus(Me, txt_Hora_Termino, 1)

    End Sub

    Private Sub txt_Hora_Termino_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Hora_Termino.KeyPress

        ' The character is turned into its integer code, passed to Numeros, and the returned code
        ' is written back into e.KeyChar, so the key the TextBox finally receives is whatever
        ' Numeros chose.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Hora_Termino_Validating(sender As Object, e As CancelEventArgs) Handles txt_Hora_Termino.Validating

        Try

            If Trim(txt_Hora_Termino.Text) <> "" Then

                If Not Funcoes.Format_Hora(Me.txt_Hora_Termino, txt_Hora_Termino.Text) Then
                    e.Cancel = True
                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Contato_Digitado_GotFocus(sender As Object, e As EventArgs) Handles txt_Contato_Digitado.GotFocus

        Call ComFocus(Me, txt_Contato_Digitado, "Nome do Contato.", 0)

    End Sub

    ''' <summary>
    ''' Despite its name, this method handles the LostFocus of txt_Contato_Digitado, as its Handles
    ''' clause shows.
    ''' </summary>
    Private Sub txt_Cliente_Digitado_LostFocus(sender As Object, e As EventArgs) Handles txt_Contato_Digitado.LostFocus

        Call SemFocus(Me, txt_Contato_Digitado, 1)

    End Sub

    Private Sub txt_Contato_Digitado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Contato_Digitado.Validating

        Try

            ' When the box holds exactly the text in Variaveis.txt_DescCampo, the handler leaves
            ' at once and validation passes. With any other text it also passes, because no
            ' further check follows.
            If txt_Contato_Digitado.Text = Variaveis.txt_DescCampo Then Exit Sub

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Contato_GotFocus(sender As Object, e As EventArgs) Handles txt_Contato.GotFocus

        Call ComFocus(Me, txt_Contato, "Código do Obra.", 1)

    End Sub

    Private Sub txt_Contato_LostFocus(sender As Object, e As EventArgs) Handles txt_Contato.LostFocus

        Call SemFocus(Me, txt_Contato, 1)

    End Sub

    Private Sub txt_Contato_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Contato.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Contato_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Contato.KeyDown

        Try

            ' Pressing the key stored in Variaveis.Cd_Campo_Pesq opens the same search as the
            ' contact button, and the KeyEventArgs is passed on as the click's EventArgs.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Contato_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Resolves a contact code within the client typed in ed_Cliente. The lookup runs only when
    ''' both boxes are numeric. Otherwise the dependent fields are cleared, the error mark is
    ''' removed and validation passes.
    ''' </summary>
    Private Sub txt_Contato_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Contato.Validating

        Try

            ' Matching the text in Variaveis.txt_DescCampo skips the lookup and leaves the
            ' dependent fields as they are.
            If txt_Contato.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Contato.Text) AndAlso IsNumeric(ed_Cliente.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contato."
                ' DoEvents lets the status bar repaint before the query below blocks the UI
                ' thread.
                Call System.Windows.Forms.Application.DoEvents()

                Dim Sql As String
                ' A client-side cursor is set so that RecordCount below holds the real number of
                ' rows once the recordset is open.
                Dim Rst As New Recordset With {
                    .ActiveConnection = ConexaoBd.CnBanco,
                    .CursorLocation = CursorLocationEnum.adUseClient
                }

                ' Both codes are joined straight into the text. For example, contact "7" and
                ' client "3" give "... WHERE CD_CONTATO = 7 AND CD_ENTIDADE = 3", so a contact
                ' only matches inside its own client.
                Sql = "SELECT " & _
                      "DS_CONTATO, " & _
                      "NR_DDD, " & _
                      "NR_TELEFONE, " & _
                      "DS_EMAIL " & _
                      "FROM DBO.TBL_ENTIDADES_CONTATOS " & _
                      "WHERE CD_CONTATO = " & txt_Contato.Text & " AND " & _
                                              "CD_ENTIDADE = " & ed_Cliente.Text

                ' Unlike the other lookups in this form, this one opens the recordset directly
                ' inside a loop. Each failed Open goes to Get_DeadLock with the handler name, form
                ' name and SQL text; True means try again, False ends the loop without an open
                ' recordset.
                Do While True
                    Try
                        Rst.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                        Exit Do
                    Catch ex As Exception
                        If Not Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex.Message & vbNewLine & "Comando: " & Sql) Then Exit Do
                    End Try
                Loop

                ' The SQL text is only needed for the open and its error report, so it is cleared
                ' once the loop has ended.
                Sql = ""

                Try
                ' The inner Finally closes the recordset through Fechar_Recordset on every path,
                ' including when reading a field throws.
                If Rst.RecordCount = 0 Then

                    txt_Contato_Digitado.Text = ""

                    txt_Nr_DDD.Text = ""
                    txt_Nr_Telefone.Text = ""
                    txt_Email.Text = ""
                    txt_Contato_Digitado.Text = ""

                    ' The error icon is drawn at the middle left of txt_Contato, and cancelling
                    ' keeps the cursor there until a code that exists is typed or the box is
                    ' emptied.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Contato, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    ' Convert.ToString turns a database null into an empty string, so a contact
                    ' with no phone or email clears these boxes rather than failing.
                    txt_Nr_DDD.Text = Convert.ToString(Rst.Fields("NR_DDD").Value)
                    txt_Nr_Telefone.Text = Convert.ToString(Rst.Fields("NR_TELEFONE").Value)
                    txt_Email.Text = Convert.ToString(Rst.Fields("DS_EMAIL").Value)

                    txt_Contato_Digitado.Text = Rst.Fields("DS_CONTATO").Value

                    ' Passing an empty message removes any error icon left on txt_Contato by an
                    ' earlier failed lookup.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Contato, "", ErrorIconAlignment.MiddleLeft)

                End If

                Finally
                    Fechar_Recordset(Rst)
                End Try
                Rst = Nothing

            Else

                ' A non-numeric contact or client code wipes all contact details, so stale data
                ' from a previous contact never stays beside a changed code.
                txt_Contato_Digitado.Text = ""

                txt_Nr_DDD.Text = ""
                txt_Nr_Telefone.Text = ""
                txt_Email.Text = ""
                txt_Contato_Digitado.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Contato, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Usuario_Compromisso_GotFocus(sender As Object, e As EventArgs) Handles txt_Usuario_Compromisso.GotFocus

        Call ComFocus(Me, txt_Usuario_Compromisso, "Código da Entidade.", 1)

    End Sub

    Private Sub txt_Usuario_Compromisso_LostFocus(sender As Object, e As EventArgs) Handles txt_Usuario_Compromisso.LostFocus

        Call SemFocus(Me, txt_Usuario_Compromisso, 1)

    End Sub

    Private Sub txt_Usuario_Compromisso_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Usuario_Compromisso.KeyPress

        ' This field filters keys through NumerosP, not the Numeros used by the other code fields.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Usuario_Compromisso_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Usuario_Compromisso.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Usuario_Compromisso_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Looks a user up in DBO.SEL_USUARIOS and fills the login label plus the department code and
    ''' name from the same row. There is no Variaveis.txt_DescCampo check here, so any numeric text
    ''' is looked up.
    ''' </summary>
    Private Sub txt_Usuario_Compromisso_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Usuario_Compromisso.Validating

        Try

            If IsNumeric(txt_Usuario_Compromisso.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Usuário."
                Call System.Windows.Forms.Application.DoEvents()

                Dim Rst As New Recordset
                Dim Sql As String

                With Rst

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT CD_CODUSUARIO, DS_LOGIN, CD_DEPARTAMENTO, DS_DEPARTAMENTO FROM DBO.SEL_USUARIOS WHERE CD_CODUSUARIO = " & txt_Usuario_Compromisso.Text
                    ' Here the open goes through Abrir_RecordSet, which receives the handler name,
                    ' form name, a 0, the recordset and the SQL text.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = ""

                    ' No row marks the field in error and cancels validation. The labels keep
                    ' whatever they showed before.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario_Compromisso, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        lbl_Usuario_Compromisso.Text = .Fields("DS_LOGIN").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario_Compromisso, "", ErrorIconAlignment.MiddleLeft)

                        ' The department code is copied only when it is neither null nor
                        ' non-numeric. Both other cases empty txt_Departamento, so a user without
                        ' a department clears the previous one.
                        If Not IsDBNull(.Fields("CD_DEPARTAMENTO").Value) Then
                            If IsNumeric(.Fields("CD_DEPARTAMENTO").Value) Then
                                ' Assigning Text does not raise txt_Departamento's Validating,
                                ' which runs only when focus leaves that box, so the department
                                ' label is filled below from this same row.
                                txt_Departamento.Text = .Fields("CD_DEPARTAMENTO").Value
                            Else
                                txt_Departamento.Text = ""
                            End If
                        Else
                            txt_Departamento.Text = ""
                        End If

                        If Not IsDBNull(.Fields("DS_DEPARTAMENTO").Value) Then
                            ' A name made only of spaces, such as "   ", trims to "" and is shown
                            ' as an empty label.
                            If Trim(.Fields("DS_DEPARTAMENTO").Value) <> "" Then
                                lbl_Departamento.Text = .Fields("DS_DEPARTAMENTO").Value
                            Else
                                lbl_Departamento.Text = ""
                            End If
                        Else
                            lbl_Departamento.Text = ""
                        End If

                    End If

                    ' The recordset is closed and released inside the With block, after all field
                    ' reads are finished.
                    .Close()
                    Rst = Nothing

                End With

            Else

                ' Any non-numeric entry, including an empty box, clears the user and department
                ' displays and removes the error mark.
                lbl_Usuario_Compromisso.Text = ""
                txt_Departamento.Text = ""
                lbl_Departamento.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario_Compromisso, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus

        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)

    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus

        Call SemFocus(Me, txt_Codigo, 1)

    End Sub

    ''' <summary>
    ''' Fetches an existing event by its code for the current client and, when found, hands it to
    ''' Localizar through Variaveis.Codigo_Pesquisado.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating

        Try

            ' With no numeric client code the handler exits before touching the status bar, so
            ' validation passes and nothing is searched.
            If Not IsNumeric(Me.ed_Cliente.Text) Then Exit Sub
            If txt_Codigo.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then

                Dim Rst As New Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Call System.Windows.Forms.Application.DoEvents()

                Dim Sql As String

                With Rst

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim WhereCond As String

                    ' For example, event "15" and client "3" give "(CD_EVENTO = 15) AND
                    ' (CD_ENTIDADE  = 3)".
                    WhereCond = "(CD_EVENTO = " & txt_Codigo.Text & ") AND (CD_ENTIDADE  = " & Me.ed_Cliente.Text & ")"

                    ' When the logged-in user has a positive seller code, the text returned by
                    ' Verifica_Vendedores_Entidade is appended right after the closing
                    ' parenthesis. It therefore has to read as a continuation of the WHERE
                    ' condition.
                    If Variaveis.Codigo_Usuario_Vendedor > 0 Then
                        WhereCond += Verifica_Vendedores_Entidade()
                    End If

                    Sql = "SELECT CD_EVENTO FROM DBO.TBL_ENTIDADES_EVENTOS WHERE " & WhereCond

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = ""

                    If .RecordCount > 0 Then

                        ' Localizar is called only after the shared Variaveis.Codigo_Pesquisado
                        ' holds the found code.
                        Variaveis.Codigo_Pesquisado = .Fields("CD_EVENTO").Value
                        Call Localizar()

                    Else

                        ' A code that does not exist is never turned into a new record's key. The
                        ' user is warned, the box is emptied and Novo(0) runs, while validation
                        ' itself is not cancelled.
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        ' Focus is requested only while the box is enabled, since Focus on a
                        ' disabled control has no effect.
                        If (txt_Codigo.Enabled) Then txt_Codigo.Focus()

                        txt_Codigo.Text = ""

                        Call Novo(0)

                    End If

                    .Close()

                    Rst = Nothing

                End With

            End If

            ' The status returns to "Pronto." after a search or a non-numeric code, but not after
            ' either early exit above.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Departamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Departamento.GotFocus

        Call ComFocus(Me, txt_Departamento, "Código do Departamento.", 0)

    End Sub

    Private Sub txt_Departamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Departamento.LostFocus

        Call SemFocus(Me, txt_Departamento, 1)

    End Sub

    Private Sub txt_Departamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Departamento.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Departamento_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Departamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Departamento.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Departamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Departamento.Validating

        Try

            If IsNumeric(txt_Departamento.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Departamento."
                Call System.Windows.Forms.Application.DoEvents()

                Dim Rst As New Recordset
                Dim Sql As String

                With Rst

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The department code typed by the user goes straight into the WHERE clause,
                    ' so only numeric text reaches this point.
                    Sql = "SELECT DS_DEPARTAMENTO FROM DBO.TBL_DEPARTAMENTOS WHERE CD_DEPARTAMENTO = " & txt_Departamento.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = ""

                    ' An unknown department keeps focus here and leaves lbl_Departamento
                    ' unchanged.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        lbl_Departamento.Text = .Fields("DS_DEPARTAMENTO").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Rst = Nothing

                End With

            Else

                ' Clearing the box, or typing non-numeric text, empties the department name and
                ' removes the error icon without a query.
                lbl_Departamento.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click

        Try

            ' Each toolbar button sends a keystroke instead of running its action, so a click
            ' follows the same path as its shortcut key. The braces mark a named key in SendKeys
            ' syntax; for example, a returned "F2" sends the F2 key. This relies on
            ' Busca_Descricao_Tecla returning a name SendKeys accepts.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Novo) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Editar) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click

        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Excluir) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click

        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Salvar) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Sair) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The change log opens only when lbl_ID holds a number. This form's name is stored in the
        ' shared Variaveis.frm_Nome before Centra_Pesquisa opens frm_PesqLog_Alteracoes.
        If IsNumeric(Me.lbl_ID.Text) Then
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

    ''' <summary>
    ''' Pressing the key in Variaveis.Cd_Campo_Pesq in the origin, status or type fields opens the
    ''' matching search, as the button clicks do. These three handlers have no Try block of their
    ''' own.
    ''' </summary>
    Private Sub txt_Origem_Evento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Origem_Evento.KeyDown

        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            Call btn_Origem_Evento_Click(sender, e)
        End If

    End Sub

    Private Sub txt_Status_Evento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Status_Evento.KeyDown

        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            Call btn_Status_Evento_Click(sender, e)
        End If

    End Sub

    Private Sub txt_Tipo_Evento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo_Evento.KeyDown

        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            Call btn_Tipo_Evento_Click(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' txt_OBS passes 1 as the last ComFocus argument, as txt_Contato and txt_Usuario_Compromisso
    ''' do, while the time, code and department fields pass 0.
    ''' </summary>
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus

        Call ComFocus(Me, txt_OBS, "Atividades.", 1)

    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus

        Call SemFocus(Me, txt_OBS, 1)

    End Sub

End Class
