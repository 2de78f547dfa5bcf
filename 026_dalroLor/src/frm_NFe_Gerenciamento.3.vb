' Handlers for the filter fields and action buttons of the NFe management form. Filial, entity and
' carrier codes are checked against the database through client-side ADODB recordsets on CnBanco;
' a match fills the label beside the field, and a miss sets an error on
' frm_Principal.ErrorProvider and keeps focus in the field. The initial date and initial document
' number are copied into the final fields when validated, so the final values follow the initial
' ones unless typed afterwards. The search buttons store a name in the shared frm_Nome before
' calling Centra_Pesquisa. The mark-all and mark-none buttons update the current user's rows in
' TMP_NFE_DISTRIBUICAO and then reload the grid.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Bibliotecas.Dados
Imports Mivorio.Empresarial.IntegracaoBigData.ExtensoesTabelas.Consulta

Partial Public Class frm_NFe_Gerenciamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A key equal to Cd_Campo_Pesq opens the same filial search as the button, so the keyboard and
    ''' the mouse take the same path.
    ''' </summary>
    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)

        Catch ex As Exception

            ' Every guarded handler reports failures the same way: the exception text plus the
            ' handler's own name, so the report shows which event failed.
            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)

        End Try
    End Sub
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try

            ' Text equal to txt_DescCampo skips the lookup entirely and leaves the label and error
            ' state as they were.
            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            ' The numeric check guards the SQL below, where the text is concatenated directly into
            ' the WHERE clause; non-numeric input never reaches the query.
            If IsNumeric(txt_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."

                ' DoEvents lets the status bar repaint with the waiting message before the
                ' blocking query runs.
                Application.DoEvents()

                Dim Rst_Pesquisa As New ADODB.Recordset
                Dim Str_SQL As String

                With Rst_Pesquisa
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' zero test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' With filial 3 and Codigo_Empresa 1 this builds "... WHERE CD_FILIAL = 3 AND
                    ' CD_EMPRESA = 1", so a filial code only matches within the current company.
                    Str_SQL = "SELECT DS_FILIAL " + _
                              "FROM DBO.TBL_EMPRESAS_FILIAIS " + _
                              "WHERE CD_FILIAL = " + txt_Filial.Text + " AND " + _
                              "CD_EMPRESA = " & Codigo_Empresa

                    Call Procedures.Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, MyBase.Name, 0, Rst_Pesquisa, Str_SQL)
                    ' The inner Finally closes the recordset even if reading the field throws; the
                    ' exception still reaches the outer Catch.
                    Try

                    Str_SQL = String.Empty

                    If .RecordCount = 0 Then
                        lbl_Filial.Text = ""
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling validation keeps focus in the field until a code that exists
                        ' is entered.
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value

                        ' An empty message is passed to the same helper used for the error above,
                        ' replacing any earlier "not found" message on this field.
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    Finally
                    .Close()
                    End Try
                    Rst_Pesquisa = Nothing
                End With
            Else

                ' Blank or non-numeric text clears the label and the field's message without any
                ' query, so the field can be left empty.
                lbl_Filial.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)

        End Try
    End Sub
    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try

            ' frm_Nome is assigned before Centra_Pesquisa runs, so it already holds this form's
            ' name when the search form is shown.
            frm_Nome = Name
            Call Procedures.Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Try

            ' The final argument is 1 for the code fields and 0 for the date, directory and
            ' document-number fields.
            Call Procedures.ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)

        End Try
    End Sub
    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Try

            Call Procedures.SemFocus(Me, txt_Entidade, 1)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)

        End Try
    End Sub
    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress

        ' The typed character is passed to NumerosP as its character code, and the code that comes
        ' back replaces the key.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_Entidade_Click(sender, e)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)

        End Try
    End Sub
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try

            ' Same flow as the filial lookup, but the query has no company filter, so any entity
            ' code in TBL_ENTIDADES is accepted.
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Entidade.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim Rst_Pesquisa As New ADODB.Recordset
                Dim Str_SQL As String

                With Rst_Pesquisa

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' For code 25 the query is "... WHERE CD_ENTIDADE = 25"; the IsNumeric check
                    ' above keeps the concatenated text numeric.
                    Str_SQL = "SELECT CD_ENTIDADE, DS_ENTIDADE " + _
                              "FROM DBO.TBL_ENTIDADES " + _
                              "WHERE CD_ENTIDADE = " + txt_Entidade.Text

                    Call Procedures.Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, MyBase.Name, 0, Rst_Pesquisa, Str_SQL)
                    Try

                    Str_SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' On a miss the label keeps whatever text it had before; only the error
                        ' icon and the cancelled validation signal the failure.
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    Finally
                    .Close()
                    End Try
                    Rst_Pesquisa = Nothing

                End With

            Else

                lbl_Entidade.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, MyBase.Name, Nothing)

        End Try
    End Sub
    Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try

            frm_Nome = Name
            ' Opens the same search form as the carrier button, but with the key string
            ' "frm_Clientes" and frm_Nome set to the plain form name.
            Call Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)

        End Try
    End Sub

    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus

        ' The date handlers call the helpers without Try/Catch, so an exception from them is not
        ' routed through Trata_Erros.
        Call Procedures.ComFocus(Me, txt_DtFinal, "Data Final.", 0)

    End Sub
    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus

        Call Procedures.SemFocus(Me, txt_DtFinal, 1)

    End Sub
    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress

        ' The date fields use Numeros, not NumerosP, to filter keys.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try

            ' Non-empty text is first passed to Format_Data, which receives the TextBox itself as
            ' well as its text.
            If Trim(txt_DtFinal.Text) <> "" Then

                If Not Format_Data(txt_DtFinal, txt_DtFinal.Text) = True Then
                    ' A False result from Format_Data keeps focus here and skips the range check.
                    e.Cancel = True
                    Exit Sub
                Else
                    ' CDate on the initial date throws if that field is empty or not a date; the
                    ' Catch below then reports it, and focus is not held.
                    If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then

                        ' The message is shown but e.Cancel is not set, so the user can still
                        ' leave the field with the final date before the initial one.
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)

                    Else

                        ' Both fields are cleared together because the same range message may have
                        ' been left on either one.
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)

                    End If
                End If
            Else
                ' A blank final date takes the initial date; for example, an initial of 10/05 and
                ' a blank final give a one-day range of 10/05 to 10/05.
                If Not IsDate(txt_DtFinal.Text) Then txt_DtFinal.Text = txt_DtInicial.Text
            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)

        End Try
    End Sub

    Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus

        Call Procedures.ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)

    End Sub
    Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus

        Call Procedures.SemFocus(Me, txt_DtInicial, 1)

    End Sub
    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try

            ' Text equal to txt_DescCampo exits before anything else, so the final date is not
            ' touched.
            If txt_DtInicial.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_DtInicial.Text) <> "" Then
                If Not Format_Data(txt_DtInicial, txt_DtInicial.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' Each valid initial date overwrites the final date, so a final date typed
                    ' earlier is lost; the final field has to be filled after the initial one.
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            Else

                ' Clearing the initial date clears the final date too, keeping the two fields
                ' empty or filled together.
                txt_DtFinal.Text = ""

            End If

            ' Reached after any path that did not cancel, so both date fields lose any earlier
            ' range or format message.
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Diretorio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Diretorio.GotFocus

        Call Procedures.ComFocus(Me, txt_Diretorio, "Diretorio para Salvar os Arquivos.", 0)

    End Sub
    Private Sub txt_Diretorio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Diretorio.LostFocus

        Call Procedures.SemFocus(Me, txt_Diretorio, 1)

    End Sub

    Private Sub txt_NrDocumento_Inicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.GotFocus

        Call Procedures.ComFocus(Me, txt_NrDocumento_Inicial, "Número do Documento Inicial.", 0)

    End Sub
    Private Sub txt_NrDocumento_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress

        ' Both document-number fields filter keys with NumerosP, like the entity code.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_NrDocumento_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.LostFocus

        Call Procedures.SemFocus(Me, txt_NrDocumento_Inicial, 1)

    End Sub
    Private Sub txt_NrDocumento_Inicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating

        ' Each validation copies the initial number into the final one; typing 150 as initial sets
        ' final to 150, a single-document range, until the final field is edited.
        If txt_NrDocumento_Inicial.Text <> txt_DescCampo Then txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text

    End Sub

    Private Sub txt_NrDocumento_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.GotFocus

        Call Procedures.ComFocus(Me, txt_NrDocumento_Final, "Número do Documento Final.", 0)

    End Sub
    Private Sub txt_NrDocumento_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress

        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_NrDocumento_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.LostFocus

        Call Procedures.SemFocus(Me, txt_NrDocumento_Final, 1)

    End Sub

    ''' <summary>
    ''' The FolderBrowserDialog is created and disposed within this click.
    ''' </summary>
    Private Sub btn_Abrir_Diretorio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Abrir_Diretorio.Click
        Try

            Dim fd As Windows.Forms.FolderBrowserDialog

            fd = New Windows.Forms.FolderBrowserDialog()

            If fd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txt_Diretorio.Text = fd.SelectedPath
            Else
                ' Cancelling the dialog does not keep the previous path; it replaces it with the
                ' NFe\Distribuicao folder under the application's directory.
                txt_Diretorio.Text = My.Application.Info.DirectoryPath + "\NFe\Distribuicao"
            End If
            fd.Dispose()

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Transportador_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Transportador.GotFocus

        ' Like the entity field, the carrier field passes 1 as the last argument.
        Call Procedures.ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)

    End Sub
    Private Sub txt_Transportador_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Transportador.LostFocus

        Call Procedures.SemFocus(Me, txt_Transportador, 1)

    End Sub
    Private Sub txt_Transportador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador.KeyPress

        ' Unlike the entity field, the carrier code uses Numeros rather than NumerosP.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Transportador_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Transportador.KeyDown
        Try

            ' The search key calls btn_Transportador_Click directly, since that method has no
            ' Handles clause.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Transportador_Click(sender, e)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, MyBase.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_Transportador_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Transportador.Validating
        Try

            ' Same flow as the entity lookup, but the query is narrowed to rows flagged as
            ' carriers.
            If txt_Transportador.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Transportador.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()

                Dim Rst_Pesquisa As New ADODB.Recordset
                Dim Str_SQL As String

                With Rst_Pesquisa

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The result of Get_Filtro_Entidade_Filial(Me) is appended right after
                    ' "X_Transportador = 1" with no space, so any non-empty text it returns must
                    ' begin with its own space and connector.
                    Str_SQL = "SELECT CD_ENTIDADE, DS_ENTIDADE " +
                              "FROM DBO.TBL_ENTIDADES " +
                              "WHERE CD_ENTIDADE = " + txt_Transportador.Text + " AND " +
                                    "X_Transportador = 1" &
                                    Get_Filtro_Entidade_Filial(Me)

                    ' Called without the Procedures qualifier used by the other lookups, but with
                    ' the same arguments.
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, MyBase.Name, 0, Rst_Pesquisa, Str_SQL)
                    Try

                    Str_SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Transportador com este Código", ErrorIconAlignment.MiddleLeft)
                        ' A code that exists but is not flagged as a carrier also counts as not
                        ' found and holds focus.
                        e.Cancel = True
                    Else
                        lbl_Transportador.Text = .Fields("DS_ENTIDADE").Value

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    Finally
                    .Close()
                    End Try
                    Rst_Pesquisa = Nothing

                End With

            Else

                ' Non-numeric or blank text clears the carrier label and message, leaving the
                ' field empty.
                lbl_Transportador.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, MyBase.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' No Handles clause is attached, so in this code the method runs when called from
    ''' txt_Transportador_KeyDown.
    ''' </summary>
    Private Sub btn_Transportador_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try

            ' The "_Transportador" suffix makes frm_Nome differ from the value set by
            ' btn_Entidade_Click, although both open frm_PesqEntidades.
            frm_Nome = Name & "_Transportador"
            Call Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, MyBase.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Executar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Executar.Click
        ' No Try/Catch here; error handling for the run is left to Gerar_Arquivos.
        Call Gerar_Arquivos()
    End Sub

    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Try

            frm_Principal.st_Status.Text = "Aguarde... Marcado Dados."
            Application.DoEvents()

            ' Only the current user's rows are flagged (CD_USUARIO = Codigo_Usuario), so other
            ' users' selections in the shared temporary table are unchanged.
            CnBanco.Execute("UPDATE DBO.TMP_NFE_DISTRIBUICAO SET X_GERAR = 1 WHERE CD_USUARIO = " & Codigo_Usuario, Options:=-1)

            ' The grid is reloaded after the update so that it shows the new X_GERAR values; it
            ' does not read the flags on its own.
            Carrega_Grid(False)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, MyBase.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try

            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Dados."
            Application.DoEvents()

            ' Mirror of btn_Todos_Click: sets X_GERAR to 0 for the current user's rows, then
            ' reloads the grid.
            CnBanco.Execute("UPDATE DBO.TMP_NFE_DISTRIBUICAO SET X_GERAR = 0 WHERE CD_USUARIO = " & Codigo_Usuario, Options:=-1)

            Carrega_Grid(False)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, MyBase.Name, Nothing)
        End Try
    End Sub

End Class
