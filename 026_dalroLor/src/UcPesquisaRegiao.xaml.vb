' Region picker control. When the code box loses focus, a typed numeric code is looked up in
' TBL_REGIAO, a semicolon-separated list is accepted as a multiple selection, and anything else
' opens the shared search form. That form's SelecionarConcluido event writes the chosen code and
' description back. Tag holds the last resolved code so a repeat lookup of the same code can be
' skipped. Keys pressed in the code box are passed to the host as Enter, CloseForm and
' BuscaLancamentos events.
Imports System.Windows

Class ucPesquisaRegiao

    Public Event Enter()
    Public Event CloseForm()
    Public Event BuscaLancamentos()
    Public WithEvents frmPesqPadrao As frm_PesqPadrao

    ''' <summary>
    ''' Tag takes the chosen code, so a later search with this same code skips the query.
    ''' </summary>
    Public Sub frmPesqRegiao_Selecionar(params As Generic.Dictionary(Of String, String)) Handles frmPesqPadrao.SelecionarConcluido

        Me.txtCodRegiao.Text = params("cod")
        Me.txbDescRegiao.Text = params("desc")

        Me.Tag = txtCodRegiao.Text

    End Sub

    Private Sub UserControl_Loaded(sender As Object, e As RoutedEventArgs)

        ' Later methods expect this instance to exist and replace it only after it has been
        ' disposed.
        frmPesqPadrao = New frm_PesqPadrao

    End Sub

    Private Sub btnBuscarRegiao_Click(sender As Object, e As RoutedEventArgs) Handles btnBuscarRegiao.Click

        Try

            ' A query runs only for numeric text that differs from Tag, with an empty Tag counted
            ' as 0. For example, text "7" with Tag Nothing gives 7 <> 0, so it queries. Text "0"
            ' with Tag Nothing gives 0 = 0, so it falls through to the Else branch.
            If IsNumeric(Me.txtCodRegiao.Text) AndAlso IIf(String.IsNullOrWhiteSpace(Me.txtCodRegiao.Text), 0, CInt(Me.txtCodRegiao.Text)) <> IIf(IsNothing(Me.Tag), 0, CInt(Me.Tag)) Then

                obterRegiao()

                ' sender is Nothing when this is called from LostFocus, so that path only looks up
                ' the code and does not open the search form.
                If Not sender Is Nothing Then

                    If frmPesqPadrao.IsDisposed Then frmPesqPadrao = New frm_PesqPadrao

                    frm_Nome = "frm_Regiao"

                    Centra_Pesquisa(Me.frmPesqPadrao, "frm_Regiao", False, True)

                End If

            ElseIf Me.txtCodRegiao.Text.Contains(";") Then

                ' No query runs here. The raw list is kept in Tag as typed.
                Me.txbDescRegiao.Text = "SELEÇÃO MÚLTIPLA"
                Me.Tag = txtCodRegiao.Text

                If Not sender Is Nothing Then

                    If frmPesqPadrao.IsDisposed Then frmPesqPadrao = New frm_PesqPadrao

                    frm_Nome = "frm_Regiao"

                    Centra_Pesquisa(Me.frmPesqPadrao, "frm_Regiao", False, True)

                End If
            Else

                ' This branch opens the search form even when called from LostFocus, for example
                ' for text such as "abc".
                If frmPesqPadrao.IsDisposed Then frmPesqPadrao = New frm_PesqPadrao

                frm_Nome = "frm_Regiao"

                Centra_Pesquisa(Me.frmPesqPadrao, "frm_Regiao", False, True)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub obterRegiao()

        Dim rsTemp As New ADODB.Recordset
        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."

            Dim strSql As String

            With rsTemp

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' CInt turns the text into a number, and this method is only reached after
                ' IsNumeric passed.
                strSql = String.Format("SELECT CD_REGIAO, DS_REGIAO FROM DBO.TBL_REGIAO WHERE CD_REGIAO = {0}", CInt(Me.txtCodRegiao.Text))

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsTemp, strSql)

                strSql = String.Empty

                If Not .RecordCount = 0 Then
                    Me.txtCodRegiao.Text = .Fields("CD_REGIAO").Value
                    Me.txbDescRegiao.Text = .Fields("DS_REGIAO").Value
                    Me.Tag = .Fields("CD_REGIAO").Value
                Else
                    ' Tag is cleared so the next search runs the query again.
                    Me.txbDescRegiao.Text = "NENHUMA REGIÃO ENCONTRADA COM O CÓDIGO FORNECIDO."
                    Me.Tag = Nothing
                End If

                .Close()

            End With

            rsTemp = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Runs on success and on error, so the recordset is always handed back for closing.
            Fechar_Recordset(rsTemp)
        End Try

    End Sub

    Private Sub pressF5()

        Try

            If frmPesqPadrao.IsDisposed Then frmPesqPadrao = New frm_PesqPadrao

            ' F5 uses a different search name and does not set frm_Nome.
            Centra_Pesquisa(frmPesqPadrao, "frm_Regiao_Regiao", False, True)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Public Sub limpar()
        Me.txtCodRegiao.Text = ""
        Me.txbDescRegiao.Text = ""

        Me.Tag = Nothing
    End Sub

    Private Sub txtCodRegiao_KeyDown(sender As Object, e As Input.KeyEventArgs)

        ' Return and F5 are matched by key name, while Escape and F4 are compared as enum values.
        If e.Key.ToString = "Return" Then

            RaiseEvent Enter()

        ElseIf e.Key.ToString = "F5" Then

            pressF5()

        ElseIf e.Key = Input.Key.Escape Then

            RaiseEvent CloseForm()

        ElseIf e.Key = Input.Key.F4 Then

            RaiseEvent BuscaLancamentos()

        End If

    End Sub

    Private Sub txtCodRegiao_LostFocus(sender As Object, e As RoutedEventArgs)
        If Not String.IsNullOrWhiteSpace(Me.txtCodRegiao.Text) Then
            ' Tag is cleared first, so the code is always checked again when focus leaves. Any
            ' nonzero numeric code then differs from 0 and is queried.
            Me.Tag = Nothing
            btnBuscarRegiao_Click(Nothing, Nothing)
        Else
            Me.Tag = Nothing
            Me.txbDescRegiao.Text = String.Empty
        End If
    End Sub

    Private Sub txtCodRegiao_GotFocus(sender As Object, e As RoutedEventArgs)

        If Not String.IsNullOrWhiteSpace(Me.txtCodRegiao.Text) Then
            ' Selecting the existing text lets the next keystroke replace it.
            txtCodRegiao.SelectAll()
        End If

    End Sub

End Class
