' Lists the current user's technical notes and lets them mark a note as read. Rows from
' TMP_NOTAS_TECNICAS, filtered by Codigo_Usuario and newest first, fill a DataSet that one
' BindingSource feeds to both the navigator bar and the grid. Double-clicking a row or pressing F7
' shows its content and, if the row is unread, flags it read in the grid and sends the change
' through the feed object. The toolbar buttons turn into key presses, so the search key is handled
' in one place, the form's KeyDown handler. Every handler reports exceptions to Trata_Erros with
' its own method name.
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Utilitarios

Public Class frm_Notas_Tecnicas

    ''' <summary>
    ''' Used only by MarcarComoLida to save the read state of a note.
    ''' </summary>
    Dim notas As New FeedNotaTecnica
    ''' <summary>
    ''' Holds the single table TMP_NOTAS_TECNICAS, which is cleared and refilled on each reload.
    ''' </summary>
    Dim Ds_Notas_Tecnicas As New DataSet
    Dim Bs_Notas_Tecnicas As New BindingSource

    Private Sub Carrega_Imagens()
        Try

            ' The navigator shares the main form's ImageList. A button image index past its count
            ' throws, and the error is logged by the handler below.
            nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch aError As Exception
            Trata_Erros(aError.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alinha_Header()

        Try

            ' The grid shows only its designer columns. The Cells lookups in MarcarComoLida go by
            ' those column names, so they must match.
            dgv_Notas_Tecnicas.AutoGenerateColumns = False

        Catch aError As Exception
            Trata_Erros(aError.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Sub Carrega_Grid()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Notas Técnicas."
            ' Lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Dim Rs As New ADODB.RecordsetClass
            Dim Sql_Comando As String

            Loading_Inicia(False)

            ' Clear empties the rows but keeps the table, so the binding set up below stays usable
            ' across reloads.
            Ds_Notas_Tecnicas.Clear()
            ' Sorts by note id descending and then by date descending, so the highest id comes
            ' first.
            Sql_Comando = "SELECT * FROM TMP_NOTAS_TECNICAS WHERE CD_USUARIO = " & Codigo_Usuario & " ORDER BY CD_ID_NOTA_TECNICA DESC, DT_NOTA_TECNICA DESC"

            Set_Data_Pesquisa(Sql_Comando, Ds_Notas_Tecnicas, "TMP_NOTAS_TECNICAS", 0L)

            Bs_Notas_Tecnicas.DataSource = Ds_Notas_Tecnicas
            Bs_Notas_Tecnicas.DataMember = Ds_Notas_Tecnicas.Tables("TMP_NOTAS_TECNICAS").TableName

            ' Navigator and grid share the BindingSource, so moving in one moves the current row
            ' of the other.
            nav_Bar.BindingSource = Bs_Notas_Tecnicas

            dgv_Notas_Tecnicas.DataSource = Bs_Notas_Tecnicas

            Loading_Fim(False)

            Dim Campo_Busca As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch aError As Exception
            Trata_Erros(aError.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Notas_Tecnicas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try

            Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
            Select Case KeyAscii

                ' Enter (13) is swallowed and Escape (27) closes the form.
                Case 13
                    e.Handled = True
                Case 27
                    Me.Close()
                Case Else

            End Select

        Catch aError As Exception
            Trata_Erros(aError.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Notas_Tecnicas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dicas_BarraMenu(Me, nav_Bar)
            Alinha_Header()
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Carrega_Grid()
        Catch aError As Exception
            Trata_Erros(aError.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Notas_Tecnicas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            Libera_Form(Me)

        Catch aError As Exception
            Trata_Erros(aError.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Runs even when Libera_Form throws, so the form is always disposed.
            MyBase.Dispose()
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try

            ' Turns the key code into a SendKeys token, so a description of F5 becomes "{F5}".
            ' That token then reaches frm_Notas_Tecnicas_KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch aError As Exception
            Trata_Erros(aError.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch aError As Exception
            Trata_Erros(aError.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try

            Type_Cast(Me)

        Catch aError As Exception
            Trata_Erros(aError.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Notas_Tecnicas_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Notas_Tecnicas.DoubleClick
        MarcarComoLida()
    End Sub

    Private Sub MarcarComoLida()

        Dim Ponteiro As Integer
        Dim Data As DateTime

        ' Fetched once so the grid cell and the saved record carry the same timestamp. The call
        ' sits outside the Try, so its errors are not logged here.
        Data = Busca_DataHora_Servidor(5)

        Try
            txt_Nota_Tecnica.Text = ""

            ' With no current row, for example an empty grid, the method stops and the note text
            ' box stays blank.
            If dgv_Notas_Tecnicas.CurrentRow Is Nothing Then Exit Sub

            Ponteiro = dgv_Notas_Tecnicas.CurrentRow.Index

            If dgv_Notas_Tecnicas.RowCount > 0 Then

                txt_Nota_Tecnica.Text = dgv_Notas_Tecnicas.CurrentRow.Cells("CONTEUDO_NOTA_TECNICA").Value

                ' Only unread rows, flagged 0, are changed, so repeated double-clicks do not send
                ' the update again.
                If dgv_Notas_Tecnicas.CurrentRow.Cells("X_LEU_NOTA_TECNICA").Value = 0 Then

                    dgv_Notas_Tecnicas.CurrentRow.Cells("X_LEU_NOTA_TECNICA").Value = 1
                    dgv_Notas_Tecnicas.CurrentRow.Cells("DS_LEITURA_NOTA_TECNICA").Value = "Sim"
                    dgv_Notas_Tecnicas.CurrentRow.Cells("DT_LEITURA_NOTA_TECNICA").Value = Data

                    ' Sends the row id, note id, user, reading code and the same timestamp shown
                    ' in the grid.
                    notas.AtualizarNotasTecnicas(CInt(dgv_Notas_Tecnicas.CurrentRow.Cells("CD_ID").Value), _
                                                 dgv_Notas_Tecnicas.CurrentRow.Cells("CD_ID_NOTA_TECNICA").Value, _
                                                 CInt(dgv_Notas_Tecnicas.CurrentRow.Cells("CD_USUARIO").Value), _
                                                 dgv_Notas_Tecnicas.CurrentRow.Cells("CD_LEITURA_NOTA_TECNICA").Value, _
                                                 Data)

                    ' Repaints the cells edited above.
                    dgv_Notas_Tecnicas.Refresh()

                End If

            End If

        Catch aError As Exception
            Trata_Erros(aError.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Notas_Tecnicas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Notas_Tecnicas.KeyDown
        Try
            Select Case e.KeyCode
                ' F7 does the same as a double-click on a row.
                Case Keys.F7
                    MarcarComoLida()
            End Select


        Catch aError As Exception
            Trata_Erros(aError.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Notas_Tecnicas_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try

            ' e.Shift is Boolean, so comparing it with 0 is true only when Shift is not held. The
            ' search key alone reloads the grid.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Carrega_Grid()
            End If


        Catch aError As Exception
            Trata_Erros(aError.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
