' Looks up and shows descriptions for the code boxes of a materials report form: warehouse, work
' site, salesperson, promotion and NCM. Each box filters keystrokes, opens a search form on the
' Cd_Campo_Pesq key or its button, and on Validating queries the shared connection CnBanco for the
' typed code, then writes the description into the matching label. Searches hand their context
' through the shared variable frm_Nome before calling Centra_Pesquisa. A numeric code with no
' matching row shows an error icon and cancels validation. Non-numeric text clears the label and
' icon. Every handler sends exceptions to Trata_Erros along with its own method name.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Besides the code, the query also filters by Codigo_Empresa and Codigo_Filial, so a warehouse
    ''' code that exists only for another company or branch is reported as not found.
    ''' </summary>
    Private Sub txt_Almoxarifado_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Almoxarifado.Validating
        Try

            ' Text equal to txt_DescCampo ends the handler with no query, leaving the label and
            ' error icon as they were.
            If txt_Almoxarifado.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Almoxarifado.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()
                Dim rst As New Recordset
                Dim Comando As String = ""
                With rst

                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO return the real RecordCount, which the zero
                    ' test below depends on; a server-side cursor can report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Comando = ("SELECT DS_ALMOXARIFADO " &
                               "FROM DBO.TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = " & (txt_Almoxarifado.Text) &
                               " AND (CD_EMPRESA = " & Codigo_Empresa & ")" &
                               " AND (CD_FILIAL = " & Codigo_Filial & ")")

                    ' The recordset is handed to Abrir_RecordSet with the command text, and the
                    ' lines after it read RecordCount and Fields, so it is expected to come back
                    ' open.
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst, Comando)
                    Comando = String.Empty
                    ' When no row matches, the icon shows and e.Cancel keeps focus in the box. For
                    ' example, typing 999 with no such warehouse leaves the user in the field
                    ' until the code is corrected or made non-numeric.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first row's description is used.
                        lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                rst = Nothing

            Else
                ' Empty or non-numeric text is accepted without cancelling, and any earlier
                ' description and error icon are cleared.
                lbl_Almoxarifado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' e.Cancel is not set here, so a failing query lets focus leave the box after the
            ' error is reported.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Almoxarifado_Click(sender As Object, e As EventArgs) Handles btn_Almoxarifado.Click
        Try
            ' "frm_Rel_Materiais" is exactly 17 characters, so frm_Nome becomes
            ' "frm_Rel_Materiais_Almoxarifado". The search form is given this combined name
            ' through the shared variable.
            frm_Nome = Mid((Me.Name), 1, 17) & "_Almoxarifado"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Abrir_Programa_Click(sender As Object, e As EventArgs) Handles btn_Abrir_Programa.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário - Log."
            System.Windows.Forms.Application.DoEvents()
            ' Reads CD_FORMULARIO from TBL_FORMULARIOS for the row whose DS_NOMEFORM equals this
            ' form's name, giving the registration code of this form.
            Dim Formulario As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "CD_FORMULARIO", "TBL_FORMULARIOS", "DS_NOMEFORM = '" & Me.Name & "'", "", "")
            ' Any non-numeric result is replaced by 0, so the test below treats it as not found
            ' instead of failing when it converts the text to a number.
            If IsNumeric(Formulario) = False Then
                Formulario = 0
            End If

            If Formulario > 0 Then
                ' Codigo_Pesquisado and frm_Nome are set before CentraMDIFilho so they are already
                ' in place when frm_Formularios is opened as a child of frm_Principal.
                Codigo_Pesquisado = Formulario
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Formularios, 8)
            Else
                MsgBox("Programa não Encontrado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Obra_GotFocus(sender As Object, e As EventArgs) Handles txt_Obra.GotFocus
        ComFocus(Me, txt_Obra, "Código do Obra.", 1)
    End Sub
    Private Sub txt_Obra_LostFocus(sender As Object, e As EventArgs) Handles txt_Obra.LostFocus
        SemFocus(Me, txt_Obra, 1)
    End Sub
    Private Sub txt_Obra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Obra.KeyPress
        ' The key's character code goes through Numeros, and whatever code it returns replaces the
        ' typed character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Obra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Obra.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key runs the same search as clicking the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Obra_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Obra_Validating(sender As Object, e As CancelEventArgs) Handles txt_Obra.Validating
        Try

            If txt_Obra.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Obra.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                System.Windows.Forms.Application.DoEvents()
                Dim rst As Recordset
                Dim Comando As String
                rst = New Recordset

                With rst

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Unlike the warehouse lookup, this query does not filter by company or
                    ' branch.
                    Comando = "SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = " & txt_Obra.Text

                    ' The open is repeated for as long as Get_DeadLock returns True for the error.
                    ' When it returns False the validation is cancelled and the handler ends
                    ' without reading the recordset.
                    Do
                        Try
                            .Open(Comando, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                            ' A successful open leaves the retry loop and goes on to read the
                            ' result.
                            Exit Do
                        Catch ex As Exception
                            ' Get_DeadLock receives the method name, form name, error message and
                            ' failing command. Its Boolean result decides between retrying and
                            ' giving up.
                            If Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, (ex.Message & vbNewLine & "Comando: " & Comando)) = False Then
                                e.Cancel = True
                                Exit Sub
                            End If
                        End Try
                    Loop

                    Comando = String.Empty
                    If .RecordCount = 0 Then
                        ' A missing work-site code keeps focus in the box, as in the warehouse
                        ' lookup.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Obra.Text = .Fields("DS_OBRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                rst = Nothing
            Else
                lbl_Obra.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Obra_Click(sender As Object, e As EventArgs) Handles btn_Obra.Click
        Try
            ' The result is "frm_Rel_Materiais_Obras" in frm_Nome, and "frm_Obras" is passed to
            ' the search form as its second argument.
            frm_Nome = Mid(Me.Name, 1, 17) & "_Obras"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.GotFocus
        ' This passes 0 as the last argument to ComFocus, while the work-site and promotion boxes
        ' pass 1.
        ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub
    Private Sub txt_Vendedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.LostFocus
        SemFocus(Me, txt_Vendedor, 1)
    End Sub
    Private Sub txt_Vendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Vendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendedor_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Vendedor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendedor.Validating
        Try

            If txt_Vendedor.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Vendedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                System.Windows.Forms.Application.DoEvents()
                Dim rst As New Recordset
                Dim Comando As String
                With rst

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only entities flagged X_VENDEDOR = 1 match. The text from
                    ' Get_Filtro_Entidade_Filial is appended straight after "= 1", so it must be
                    ' empty or begin with its own connector and leading space.
                    Comando = "SELECT DS_ENTIDADE " &
                              "FROM DBO.TBL_ENTIDADES " &
                              "WHERE CD_ENTIDADE = " & (txt_Vendedor.Text) & " AND X_VENDEDOR = 1" &
                              Get_Filtro_Entidade_Filial(Me)

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst, Comando)
                    Comando = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label shows the entity's DS_ENTIDADE for the matched code.
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                rst = Nothing

            Else
                lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs) Handles btn_Vendedor.Click
        Try
            frm_Nome = Mid((Me.Name), 1, 17) & "_Vendedor"
            ' The caption is set before Centra_Pesquisa so the shared entity search form is titled
            ' for salespeople on this call.
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Promocao_GotFocus(sender As Object, e As EventArgs) Handles txt_Promocao.GotFocus
        ComFocus(Me, txt_Promocao, "Código da Promoção.", 1)
    End Sub
    Private Sub txt_Promocao_LostFocus(sender As Object, e As EventArgs) Handles txt_Promocao.LostFocus
        SemFocus(Me, txt_Promocao, 1)
    End Sub
    Private Sub txt_Promocao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Promocao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Promocao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Promocao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Promocao_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Promocao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Promocao.Validating
        Try

            If txt_Promocao.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Promocao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Promoção."
                System.Windows.Forms.Application.DoEvents()

                Dim rst As New Recordset
                Dim Comando As String = ""
                With rst

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The promotion is matched by code only, with no company or branch filter.
                    Comando = "SELECT CD_NOME_PROMOCAO, DS_NOME_PROMOCAO, DT_VALIDADE FROM DBO.TBL_MATERIAIS_PROMOCAO_NOME WHERE CD_NOME_PROMOCAO = " & txt_Promocao.Text

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst, Comando)
                    Comando = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Promocao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the promotion name is placed in the label.
                        lbl_Promocao.Text = .Fields("DS_NOME_PROMOCAO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Promocao, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()

                End With
                rst = Nothing

            Else

                lbl_Promocao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Promocao, "", ErrorIconAlignment.MiddleLeft)

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Promocao_Click(sender As Object, e As EventArgs) Handles btn_Promocao.Click
        Try
            ' frm_Nome becomes "frm_Rel_Materiais_Promocao" for the promotion search.
            frm_Nome = Mid((Me.Name), 1, 17) & "_Promocao"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Promocao_Nome", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NCM_GotFocus(sender As Object, e As EventArgs) Handles txt_NCM.GotFocus
        ComFocus(Me, txt_NCM, "Código NCM - Nomeclatura Comum do Mercosul.", 0)
    End Sub
    Private Sub txt_NCM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NCM.KeyPress
        ' NCM keystrokes go through Letras with False, not through Numeros as the other code boxes
        ' do.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_NCM_LostFocus(sender As Object, e As EventArgs) Handles txt_NCM.LostFocus
        SemFocus(Me, txt_NCM, 1)
    End Sub
    Private Sub txt_NCM_Validating(sender As Object, e As CancelEventArgs) Handles txt_NCM.Validating
        Try
            ' This validation never cancels. Non-numeric text leaves both the label and the icon
            ' unchanged.
            If txt_NCM.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_NCM.Text) Then

                ' The icon is cleared before the lookup, so an NCM that is not found leaves an
                ' empty label but no error icon.
                Provider_Erro(frm_Principal.ErrorProvider, txt_NCM, "", ErrorIconAlignment.MiddleLeft)

                Get_NCM()

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_NCM_Click(sender As Object, e As EventArgs) Handles btn_NCM.Click
        Try
            ' Unlike the other search buttons, frm_Nome receives the full form name with no
            ' suffix.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais_NCM, "", False, False)

            ' Runs right after Centra_Pesquisa returns, so the label reflects whatever code the
            ' box holds at that point.
            If IsNumeric(txt_NCM.Text) Then
                Call Get_NCM()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the NCM Validating handler and the NCM button. It fills lbl_NCM from
    ''' TBL_MATERIAIS_NCM and never sets an error icon.
    ''' </summary>
    Private Sub Get_NCM()
        Try
            ' The label is cleared first, so every path that finds no description leaves it empty.
            lbl_NCM.Text = ""

            ' A blank box exits without a query. Spaces alone count as blank because of Trim.
            If Trim(txt_NCM.Text) = "" Then Exit Sub


            frm_Principal.st_Status.Text = "Aguarde... Pesquisando NCM."
            System.Windows.Forms.Application.DoEvents()

            Dim rst As New Recordset
            Dim Comando As String = ""
            With rst

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' NCM is compared as text. Replace doubles any single quote so it stays inside the
                ' literal: 8471 gives NR_NCM = '8471', and a'b gives 'a''b'.
                Comando = "SELECT " &
                          "DS_NCM, " &
                          "NR_ALIQUOTA_TRIBUTOS_NF, " &
                          "NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO " &
                          "FROM " &
                          "DBO.TBL_MATERIAIS_NCM " &
                          "WHERE " &
                          "NR_NCM = '" & Replace(txt_NCM.Text, "'", "''") & "'"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst, Comando)
                Comando = String.Empty
                If .RecordCount > 0 Then
                    If IsDBNull(.Fields("DS_NCM").Value) = False Then
                        ' The description is cut to at most 100 characters, then the
                        ' NR_ALIQUOTA_TRIBUTOS_NF rate is appended. For example, "COMPUTADORES"
                        ' with rate 13.45 shows "COMPUTADORES [ % TRIB. LEI TRANSPARÊNCIA: 13.45
                        ' ]".
                        lbl_NCM.Text = Mid(.Fields("DS_NCM").Value, 1, 100) & " [ % TRIB. LEI TRANSPARÊNCIA: " & .Fields("NR_ALIQUOTA_TRIBUTOS_NF").Value & " ]"
                    Else
                        ' A null description empties the label even when a rate exists for the
                        ' row.
                        lbl_NCM.Text = ""
                    End If
                Else
                    lbl_NCM.Text = ""
                End If

                ' The recordset is closed on both the found and the not-found paths before the
                ' reference is released.
                .Close()

            End With
            rst = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
