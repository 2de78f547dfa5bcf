' Lets the user pick filter values for a billing report by typing numeric codes for department,
' sub-department, agreement, equipment, order type, contact and contracts, each shown with its
' description. Each box follows the same path: GotFocus and LostFocus call ComFocus and SemFocus,
' KeyPress passes each character through Numeros, the search key runs the matching button, and
' Validating looks the code up on the shared CnBanco connection and fills a label. Each button
' writes the calling field into the shared frm_Nome before Centra_Pesquisa opens a lookup form.
' Failed or empty lookups set an icon on frm_Principal.ErrorProvider and cancel validation, so
' focus stays in the box.
Imports System.ComponentModel
Imports System.Reflection.MethodBase
Imports ADODB

Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the department code by querying TBL_DEPARTAMENTOS. Text that is not numeric,
    ''' including an empty box, is not an error: the label and icon are cleared and focus may leave.
    ''' A numeric code either fills lbl_Departamento or sets an error icon and cancels.
    ''' </summary>
    Private Sub txt_Departamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Departamento.Validating
        ' Declared outside the Try so the Catch can pass it to Fechar_Recordset; it is still
        ' Nothing if the exception comes before the New below.
        Dim Rst As ADODB.Recordset
        Try
            Dim SQL As String = ""

            ' Text equal to Variaveis.txt_DescCampo skips validation entirely, leaving the label
            ' and error icon exactly as they were.
            If txt_Departamento.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' IsNumeric is the only check before the text is placed in the query, so it decides
            ' which input reaches the database; an empty box returns False and takes the Else
            ' branch.
            If IsNumeric(txt_Departamento.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... " & "Pesquisando Departamento."
                ' DoEvents lets the status bar repaint with the wait message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                'pesquisa no banco de dados
                Rst = New ADODB.Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    ' The value 3 is adUseClient; a client-side cursor fetches the rows, so
                    ' RecordCount gives the real count that the zero test below depends on.
                    .CursorLocation = 3
                End With

                ' The box text is appended unquoted as a numeric literal, so a typed 42 yields the
                ' clause CD_DEPARTAMENTO = 42.
                SQL = "SELECT DS_DEPARTAMENTO FROM " & _
                      "DBO.TBL_DEPARTAMENTOS WHERE " & _
                      "CD_DEPARTAMENTO = " & txt_Departamento.Text

                ' Abrir_RecordSet receives the method name, the form name and the query; the lines
                ' after it read RecordCount and Fields, so they need Rst open when it returns.
                Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, Rst, SQL)

                ' The SQL text is cleared once the recordset has been opened.
                SQL = String.Empty
                ' Zero rows puts the message on an icon to the middle-left of the box and cancels,
                ' so focus stays there until the code is corrected.
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, _
                                  "Nenhum Registro Encontrado com este Código.", _
                                  System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Only the current, first row is read; if several rows share the code, the
                    ' others are ignored.
                    lbl_Departamento.Text = Rst.Fields("DS_DEPARTAMENTO").Value
                    ' Passing an empty message to Provider_Erro clears an icon left by an earlier
                    ' failed attempt.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, _
                                  "", _
                                  System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                ' The recordset is closed here on the normal path. If an exception is raised
                ' earlier, the Catch closes it.
                Rst.Close()
                Rst = Nothing

            Else
                ' A non-numeric entry blanks the description and clears any icon, so a stale
                ' description never stays beside the box.
                lbl_Departamento.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, _
                              "", _
                              System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' A failed lookup cancels validation, so focus stays in the box until the code can
            ' be checked.
            Fechar_Recordset(Rst)
            ' The error text carries the method name so the log can name the event that failed;
            ' the form name goes as a separate argument.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' Opens the department search. Mid(Me.Name, 1, 19) keeps the first 19 characters of the form
    ''' name, and "frm_Rel_Faturamento" is exactly 19 long, so frm_Nome becomes
    ''' frm_Rel_Faturamento_Departamento.
    ''' </summary>
    Private Sub btn_Departamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Departamento.Click
        Try
            frm_Nome = Mid(Me.Name, 1, 19) & "_Departamento"
            ' frm_PesqPadrao also serves the order-type search, so the second argument tells it
            ' which table to list, here frm_Departamentos.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Departamentos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The hint text is shown while the box has focus; the last argument is 0 here but 1 for order
    ''' type and contact.
    ''' </summary>
    Private Sub txt_SubDepartamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubDepartamento.GotFocus
        Call ComFocus(Me, txt_SubDepartamento, "Código do Sub-Departamento.", 0)
    End Sub

    Private Sub txt_SubDepartamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_SubDepartamento.KeyDown
        Try
            ' Pressing the key held in Variaveis.Cd_Campo_Pesq runs the button handler directly,
            ' passing the KeyEventArgs where EventArgs is expected.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_SubDepartamento_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubDepartamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubDepartamento.KeyPress
        ' Every typed character is replaced by the character whose code Numeros returns, so
        ' Numeros alone decides which keys reach the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubDepartamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubDepartamento.LostFocus
        Call SemFocus(Me, txt_SubDepartamento, 1)
    End Sub

    ''' <summary>
    ''' Same flow as the department check, but the description comes from SEL_SUBDEPARTAMENTOS and
    ''' is shown in lbl_SubDepartamento.
    ''' </summary>
    Private Sub txt_SubDepartamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_SubDepartamento.Validating
        ' Kept outside the Try so the Catch can close it; it stays Nothing when the input is not
        ' numeric.
        Dim Rst As ADODB.Recordset
        Try
            Dim SQL As String = ""

            If txt_SubDepartamento.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_SubDepartamento.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... " & "Pesquisando Sub-Departamento."
                Application.DoEvents()

                'pesquisa no banco de dados
                Rst = New ADODB.Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With

                ' This lookup reads SEL_SUBDEPARTAMENTOS, while the other lookups here read TBL_
                ' tables.
                SQL = "SELECT DS_SUBDEPARTAMENTO FROM " & _
                      "DBO.SEL_SUBDEPARTAMENTOS WHERE " & _
                      "CD_SUBDEPARTAMENTO = " & txt_SubDepartamento.Text

                Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, Rst, SQL)

                SQL = String.Empty
                ' Zero rows sets the icon and cancels; otherwise the first row's description is
                ' shown.
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_SubDepartamento, _
                                  "Nenhum Registro Encontrado com este Código.", _
                                  System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_SubDepartamento.Text = Rst.Fields("DS_SUBDEPARTAMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_SubDepartamento, _
                                  "", _
                                  System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                Rst = Nothing

            Else
                lbl_SubDepartamento.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SubDepartamento, _
                              "", _
                              System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Fechar_Recordset(Rst)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' frm_Nome becomes frm_Rel_Faturamento_SubDepartamento; this search passes an empty second
    ''' argument to Centra_Pesquisa, unlike the others.
    ''' </summary>
    Private Sub btn_SubDepartamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SubDepartamento.Click
        Try
            frm_Nome = Mid(Me.Name, 1, 19) & "_SubDepartamento"
            Call Centra_Pesquisa(frm_PesqSubDepartamentos, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Convenio_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Convenio_Empresa.GotFocus
        Call ComFocus(Me, txt_Convenio_Empresa, "Código do Convênio Empresa.", 0)
    End Sub

    Private Sub txt_Convenio_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Convenio_Empresa.LostFocus
        Call SemFocus(Me, txt_Convenio_Empresa, 1)
    End Sub

    Private Sub txt_Convenio_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Convenio_Empresa.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Convenio_Empresa_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Convenio_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Convenio_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validates the agreement code against TBL_CONVENIOS and shows DS_CONVENIO in
    ''' lbl_Convenio_Empresa, with the same outcomes as the department check.
    ''' </summary>
    Private Sub txt_Convenio_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Convenio_Empresa.Validating
        Dim Rst As ADODB.Recordset
        Try
            ' SQL has no initial value here; the only reads follow its assignment in the numeric
            ' branch.
            Dim SQL As String

            If txt_Convenio_Empresa.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Convenio_Empresa.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... " & "Pesquisando Moeda."
                Application.DoEvents()

                'pesquisa no banco de dados
                Rst = New ADODB.Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With

                SQL = "SELECT DS_CONVENIO FROM " & _
                      "DBO.TBL_CONVENIOS WHERE " & _
                      "CD_CONVENIO = " & txt_Convenio_Empresa.Text

                Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, Rst, SQL)

                SQL = String.Empty
                ' A missing code keeps focus in the box; a found one replaces the label text and
                ' clears the icon.
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio_Empresa, _
                                  "Nenhuma Registro com este Código.", _
                                  System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Convenio_Empresa.Text = Rst.Fields("DS_CONVENIO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio_Empresa, _
                                  "", _
                                  System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                Rst = Nothing

            Else
                ' Non-numeric text, such as an emptied box, clears both the description and any
                ' earlier icon.
                lbl_Convenio_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio_Empresa, _
                              "", _
                              System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Fechar_Recordset(Rst)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
            e.Cancel = True
        End Try

    End Sub

    Private Sub btn_Convenio_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Convenio_Empresa.Click
        Try
            ' The suffix is _Convenio, not the box name, so frm_Nome becomes
            ' frm_Rel_Faturamento_Convenio.
            frm_Nome = Mid(Me.Name, 1, 19) & "_Convenio"
            Call Centra_Pesquisa(frm_PesqConvenios, "frm_Convenios", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Equipamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Equipamento.GotFocus
        Call ComFocus(Me, txt_Equipamento, "Código do Equipamento.", 0)
    End Sub

    Private Sub txt_Equipamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Equipamento.LostFocus
        Call SemFocus(Me, txt_Equipamento, 1)
    End Sub

    Private Sub txt_Equipamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Equipamento.KeyPress
        ' Same Numeros filter as the other code boxes; the result replaces the pressed character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Equipamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Equipamento.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Equipamento_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the equipment code against TBL_MATERIAIS by CD_MATERIAL and shows DS_MATERIAL in
    ''' lbl_Equipamento.
    ''' </summary>
    Private Sub txt_Equipamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Equipamento.Validating
        Dim Rst As ADODB.Recordset
        Try
            Dim SQL As String

            If txt_Equipamento.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Equipamento.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... " & "Pesquisando Equipamento."
                Application.DoEvents()

                'pesquisa no banco de dados
                Rst = New ADODB.Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With

                SQL = "SELECT DS_MATERIAL FROM " & _
                      "DBO.TBL_MATERIAIS WHERE " & _
                      "CD_MATERIAL = " & txt_Equipamento.Text

                Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, Rst, SQL)

                SQL = String.Empty
                ' No match cancels validation so focus stays in the box; a match fills the label
                ' and clears the icon.
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, _
                                  "Nenhum Registro com este Código.", _
                                  System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Equipamento.Text = Rst.Fields("DS_MATERIAL").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, _
                                  "", _
                                  System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                Rst = Nothing

            Else
                lbl_Equipamento.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, _
                              "", _
                              System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Fechar_Recordset(Rst)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
            e.Cancel = True
        End Try

    End Sub

    Private Sub btn_Equipamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Equipamento.Click
        Try
            ' frm_Nome becomes frm_Rel_Faturamento_Equipamento before the materials search opens.
            frm_Nome = Mid(Me.Name, 1, 19) & "_Equipamento"
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Pedido_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Pedido.GotFocus
        Call ComFocus(Me, txt_Tipo_Pedido, "Código do Obra.", 1)
    End Sub

    Private Sub txt_Tipo_Pedido_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Pedido.LostFocus
        Call SemFocus(Me, txt_Tipo_Pedido, 1)
    End Sub

    Private Sub txt_Tipo_Pedido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Pedido.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_Pedido_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Pedido.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Tipo_Pedido_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the order type against TBL_TIPO_PEDIDO. Unlike the lookups above, it opens the
    ''' recordset itself inside a retry loop rather than through Abrir_RecordSet.
    ''' </summary>
    Private Sub txt_Tipo_Pedido_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Pedido.Validating
        Dim Rst As ADODB.Recordset
        Try
            Dim SQL As String
            ' A Boolean starts as False, so the loop below runs at least once.
            Dim Achei As Boolean

            If txt_Tipo_Pedido.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Tipo_Pedido.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... " & "Pesquisando Obra."
                Application.DoEvents()

                'pesquisa no banco de dados
                Rst = New ADODB.Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With

                SQL = "SELECT DS_TIPO_PEDIDO FROM " & _
                      "DBO.TBL_TIPO_PEDIDO WHERE " & _
                      "CD_TIPO_PEDIDO = " & txt_Tipo_Pedido.Text

                ' Each failed Open is passed to Get_DeadLock. A True result tries the same query
                ' again, and False leaves the loop with Achei still False. The loop runs as long
                ' as Get_DeadLock keeps returning True.
                Do Until Achei = True
                    Try
                        ' No connection argument is given, so Open uses the ActiveConnection set
                        ' above; with a client-side cursor ADO supplies a static cursor whatever
                        ' type is requested, so RecordCount is available.
                        Rst.Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                        Achei = True
                    Catch ex As Exception
                        If Get_DeadLock(GetCurrentMethod.Name, Me.Name, ex.Message & vbNewLine & "Comando: " & SQL) = False Then Exit Do
                    End Try
                Loop

                ' When Get_DeadLock ends the retries, the label is blanked and validation is
                ' cancelled; the error icon is not touched on this path.
                If Achei = False Then
                    lbl_Tipo_Pedido.Text = ""
                    e.Cancel = True
                    Exit Sub
                End If

                SQL = String.Empty
                ' From here on the code matches the other lookups: zero rows sets the icon and
                ' cancels, otherwise the description is shown.
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, _
                                  "Nenhum Regisro com este Código", _
                                  System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Tipo_Pedido.Text = Rst.Fields("DS_TIPO_PEDIDO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, _
                                  "", _
                                  System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                Rst = Nothing

            Else
                lbl_Tipo_Pedido.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, _
                              "", _
                              System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Fechar_Recordset(Rst)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
            e.Cancel = True
        End Try

    End Sub

    Private Sub btn_Tipo_Pedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tipo_Pedido.Click
        Try
            ' frm_Nome becomes frm_Rel_Faturamento_Tipo_Pedido; the shared frm_PesqPadrao gets
            ' frm_Tipo_Pedido as the list to show.
            frm_Nome = Mid(Me.Name, 1, 19) & "_Tipo_Pedido"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Pedido", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The contracts box has GotFocus, KeyPress and LostFocus handlers here but no Validating or
    ''' KeyDown, so its text is never looked up and the search key does nothing in it.
    ''' </summary>
    Private Sub txt_Contratos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Contratos.GotFocus
        Call ComFocus(Me, txt_Contratos, "Código de Contratos.", 0)
    End Sub

    Private Sub txt_Contratos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Contratos.KeyPress
        ' A semicolon is left unchanged, so text such as 12;15 can be typed; every other character
        ' still goes through Numeros.
        If e.KeyChar <> ";" Then e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Contratos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Contratos.LostFocus
        Call SemFocus(Me, txt_Contratos, 1)
    End Sub

    Private Sub btn_Contratos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Contratos.Click
        Try
            ' frm_Nome becomes frm_Rel_Faturamento_Contratos before the contracts search opens.
            frm_Nome = Mid(Me.Name, 1, 19) & "_Contratos"
            Call Centra_Pesquisa(frm_PesqContratos_Gestao, "frm_Contratos_Gestao", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Contato_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Contato.GotFocus
        Call ComFocus(Me, txt_Contato, "Código do Obra.", 1)
    End Sub

    Private Sub txt_Contato_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Contato.LostFocus
        Call SemFocus(Me, txt_Contato, 1)
    End Sub

    Private Sub txt_Contato_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Contato.KeyPress
        ' Same character filter as the single-code boxes; semicolons get no exception here.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Contato_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Contato.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Contato_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the contact code against TBL_ENTIDADES_CONTATOS using the same retry loop as the
    ''' order type. The description is written to lbl_Obra, and every branch here clears or fills
    ''' that label.
    ''' </summary>
    Private Sub txt_Contato_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Contato.Validating
        Dim Rst As ADODB.Recordset
        Try
            Dim SQL As String
            Dim Achei As Boolean

            If txt_Contato.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Contato.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... " & "Pesquisando Contato."
                Application.DoEvents()

                'pesquisa no banco de dados
                Rst = New ADODB.Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With

                SQL = "SELECT DS_CONTATO FROM " & _
                      "DBO.TBL_ENTIDADES_CONTATOS WHERE " & _
                      "CD_CONTATO = " & txt_Contato.Text

                ' Repeats the Open while Get_DeadLock returns True; False leaves Achei False and
                ' ends the loop.
                Do Until Achei = True
                    Try
                        Rst.Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                        Achei = True
                    Catch ex As Exception
                        If Get_DeadLock(GetCurrentMethod.Name, Me.Name, ex.Message & vbNewLine & "Comando: " & SQL) = False Then Exit Do
                    End Try
                Loop

                ' After the retries are given up, lbl_Obra is blanked and focus stays in the box;
                ' the error icon is left unchanged.
                If Achei = False Then
                    lbl_Obra.Text = ""
                    e.Cancel = True
                    Exit Sub
                End If

                SQL = String.Empty
                ' Zero rows sets the icon and cancels; otherwise the first row's DS_CONTATO goes
                ' to lbl_Obra.
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Contato, _
                                  "Nenhum Regisro com este Código", _
                                  System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Obra.Text = Rst.Fields("DS_CONTATO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Contato, _
                                  "", _
                                  System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                Rst = Nothing

            Else
                ' Non-numeric text blanks lbl_Obra and clears the icon on the contact box.
                lbl_Obra.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Contato, _
                              "", _
                              System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Fechar_Recordset receives Rst whether it was opened, only created, or still Nothing.
            Fechar_Recordset(Rst)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
            e.Cancel = True
        End Try

    End Sub

End Class
