' Validates the company and branch code boxes on this user-access form. Each Validating handler
' rejects empty or non-numeric text, looks the code up through a client-side ADODB recordset,
' shows the description in the matching label, then calls Pesquisar. Each lookup button first
' stores this form's name in frm_Nome, opens a search form through Centra_Pesquisa, and calls
' Pesquisar when the box then holds a number. The branch box also filters keystrokes through
' Numeros, and the Cd_Campo_Pesq key acts like its button. Every handler sends exceptions to
' Trata_Erros with its own method name.
Partial Public Class frm_Usuarios_Acessos_Filiais
    Inherits System.Windows.Forms.Form

#Region "Eventos Empresa"
    Private Sub txt_Empresa_Permissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa_Permissao.Validating

        Try
            ' An empty box shows the error and clears the label without setting e.Cancel, so focus
            ' can still leave. Text equal to txt_DescCampo exits with no lookup and no change to
            ' the error icon.
            If txt_Empresa_Permissao.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Permissao, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Empresa_Permissao.Text = ""
                Exit Sub
            ElseIf (txt_Empresa_Permissao.Text = txt_DescCampo) Then
                Exit Sub
            End If

            If IsNumeric(txt_Empresa_Permissao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                ' DoEvents lets the status text paint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Rst_Empresas_Permissao As New ADODB.Recordset
                Dim Dql As String
                Dim Tcl_Empresas_Permissao As ADODB.Recordset

                ' Both variables reference the same recordset object. The connection and cursor
                ' set through Tcl apply to the recordset that Abrir_RecordSet opens through Rst.
                Tcl_Empresas_Permissao = Rst_Empresas_Permissao

                With Tcl_Empresas_Permissao
                    .ActiveConnection = CnBanco
                    ' A client cursor makes RecordCount return the real row count. A server-side
                    ' cursor can return -1, which would defeat the zero test below.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The numeric text is joined directly into the SQL. For example, "12" gives WHERE
                ' CD_EMPRESA = 12.
                Dql = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa_Permissao.Text

                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Empresas_Permissao, Dql)

                Dql = String.Empty

                If Tcl_Empresas_Permissao.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Permissao, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in the box until a code that exists is entered. The
                    ' label keeps whatever text it had before.
                    e.Cancel = True
                Else
                    lbl_Empresa_Permissao.Text = Tcl_Empresas_Permissao.Fields("DS_EMPRESA").Value

                    ' Passing an empty message removes the error icon set by an earlier failed
                    ' validation.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Permissao, "", ErrorIconAlignment.MiddleLeft)

                    ' The list is refreshed only after the company code has been confirmed in the
                    ' database.
                    Call Pesquisar()
                End If

                Tcl_Empresas_Permissao.Close()
                Rst_Empresas_Permissao = Nothing
                Tcl_Empresas_Permissao = Nothing

            Else
                ' Non-numeric text is flagged but not cancelled, unlike a code that is not found.
                lbl_Empresa_Permissao.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Permissao, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Empresa_Permissao_Click(sender As Object, e As EventArgs) Handles btn_Empresa_Permissao.Click

        Try
            ' frm_Nome is set before the search form opens, so it holds this form's name while the
            ' search runs.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

            ' The refresh runs after Centra_Pesquisa returns, and only when the box then holds a
            ' number.
            If IsNumeric(txt_Empresa_Permissao.Text) Then
                Call Pesquisar()
            End If

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
#End Region

#Region "Eventos Filial"
    Private Sub txt_Filial_Permissao_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial_Permissao.GotFocus
        Call ComFocus(Me, txt_Filial_Permissao, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_Permissao_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial_Permissao.LostFocus
        Call SemFocus(Me, txt_Filial_Permissao, 1)
    End Sub
    Private Sub txt_Filial_Permissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial_Permissao.KeyPress
        ' Each typed character's code is passed through Numeros, and the returned code replaces
        ' the character typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_Permissao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial_Permissao.KeyDown

        Try
            ' The key stored in Cd_Campo_Pesq opens the branch search exactly as a button click
            ' would.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Filial_Permissao_Click(sender, e)
            End If

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' This handler follows the same flow as the company handler. It queries TBL_EMPRESAS_FILIAIS
    ''' and shows DS_FILIAL.
    ''' </summary>
    Private Sub txt_Filial_Permissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial_Permissao.Validating

        Try
            If txt_Filial_Permissao.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial_Permissao, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Filial_Permissao.Text = ""
                Exit Sub
            ElseIf (txt_Filial_Permissao.Text = txt_DescCampo) Then
                Exit Sub
            End If

            If IsNumeric(txt_Filial_Permissao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim Rst_Filiais_Permissao As New ADODB.Recordset
                Dim Dql As String
                Dim Tcl_Filiais_Permissao As ADODB.Recordset

                Tcl_Filiais_Permissao = Rst_Filiais_Permissao

                With Tcl_Filiais_Permissao
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The filter uses only CD_FILIAL; the company code in the other box plays no part
                ' in this lookup.
                Dql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial_Permissao.Text

                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Filiais_Permissao, Dql)

                Dql = String.Empty

                If Tcl_Filiais_Permissao.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial_Permissao, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling holds focus in the branch box while the code matches no row.
                    e.Cancel = True
                Else
                    lbl_Filial_Permissao.Text = Tcl_Filiais_Permissao.Fields("DS_FILIAL").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial_Permissao, "", ErrorIconAlignment.MiddleLeft)

                    Call Pesquisar()
                End If

                ' The recordset is closed on both the found and the not-found paths. An exception
                ' skips this close and goes straight to the Catch block.
                Tcl_Filiais_Permissao.Close()
                Rst_Filiais_Permissao = Nothing
                Tcl_Filiais_Permissao = Nothing
            Else
                ' Non-numeric branch text clears the label and shows the error without cancelling.
                lbl_Filial_Permissao.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial_Permissao, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Filial_Permissao_Click(sender As Object, e As EventArgs) Handles btn_Filial_Permissao.Click

        Try
            frm_Nome = Me.Name

            ' This opens the branch search form, following the same pattern as the company button.
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

            If IsNumeric(txt_Filial_Permissao.Text) Then
                Call Pesquisar()
            End If

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
