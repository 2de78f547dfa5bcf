''' <summary>
''' Collects a state code from the user, checks it against the database and, on confirmation, leaves
''' the code in the shared Codigo_Pesquisado before the dialog closes. Loading sets
''' Codigo_Pesquisado to 0, so it only changes when btn_Executar_Click gets past its checks. Typing
''' in txt_UF is filtered through Numeros. Leaving the field runs a query on TBL_ENDERECO_ESTADOS
''' that fills lbl_UF or flags an error on frm_Principal's ErrorProvider. The Cd_Campo_Pesq key or
''' btn_UF sets frm_Nome and opens a three-column search form, and closing the dialog clears
''' frm_Nome and frm_Chamou again.
''' </summary>
Public Class frm_Grade_Tributaria_Duplicar_UF
    ''' <summary>
    ''' Borrows the main form's shared image list, and each button takes the entry at a fixed index
    ''' in it.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Grade_Tributaria_Duplicar_UF_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The shared names are cleared so that values set while this dialog was open, such as
            ' the one from btn_UF_Click, do not outlast it.
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Grade_Tributaria_Duplicar_UF_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Closes only on the Cd_Sair key without Shift; btn_Sair_Click sends that same key
            ' instead of closing directly.
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Grade_Tributaria_Duplicar_UF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            ' Enter (13) goes through Enter_Tab and Esc (27) closes the form.
            Select Case Asc(e.KeyChar)
                Case 13
                    Enter_Tab(Me, e)
                Case 27
                    Me.Close()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Grade_Tributaria_Duplicar_UF_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Starts at 0 so that Codigo_Pesquisado only carries a state code after a confirmed
            ' Executar.
            Codigo_Pesquisado = 0

            Carrega_Imagens()
            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private frm_Chamou_Tela As String = ""
    Private Sub frm_Grade_Tributaria_Duplicar_UF_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Keeps the frm_Nome value as it is when the form is first shown, before btn_UF_Click
            ' can overwrite it.
            frm_Chamou_Tela = frm_Nome
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' SendKeys wants named keys in braces, so the description of Cd_Sair is wrapped as
            ' "{name}".
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_UF_GotFocus(sender As Object, e As EventArgs) Handles txt_UF.GotFocus
        ' ComFocus and SemFocus are paired with the same index 1 for this field.
        ComFocus(Me, txt_UF, "Código do Estado / UF.", 1)
    End Sub
    Private Sub txt_UF_LostFocus(sender As Object, e As EventArgs) Handles txt_UF.LostFocus
        SemFocus(Me, txt_UF, 1)
    End Sub
    Private Sub txt_UF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_UF.KeyDown
        Try
            ' The search key gives the same lookup as clicking btn_UF.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_UF_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_UF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_UF.KeyPress
        ' Every typed character is passed through Numeros, and whatever code it returns replaces
        ' the keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_UF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_UF.Validating
        Try
            ' When the box holds txt_DescCampo, no query runs and any existing error is left as it
            ' is.
            If txt_UF.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_UF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado."
                ' DoEvents lets the status text repaint before the query blocks the UI.
                Application.DoEvents()
                Dim Rec As New ADODB.Recordset
                With Rec
                    .ActiveConnection = CnBanco
                    ' With a client-side cursor, ADO fills RecordCount with the real row count,
                    ' which the zero check below depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' CLng turns the text into an integer before it is concatenated, so "35" gives
                    ' "... WHERE CD_ESTADO = 35".
                    Dim Sql As String = "SELECT DS_ESTADO, DS_UF FROM DBO.TBL_ENDERECO_ESTADOS WHERE CD_ESTADO = " & CLng(txt_UF.Text)

                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rec, Sql)
                    Sql = String.Empty

                    ' When no state matches, the error is shown and e.Cancel keeps focus in
                    ' txt_UF.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' On a match, the state description is shown and the error is cleared.
                        lbl_UF.Text = .Fields("DS_ESTADO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rec = Nothing
                End With
            Else
                ' Text that is not numeric, including an empty box, clears the label and the error
                ' without querying.
                lbl_UF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_UF_Click(sender As Object, e As EventArgs) Handles btn_UF.Click
        Try
            frm_Nome = Me.Name & "_Estados"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        ' A blank code adds an error here, so the check below fails even if the field was never
        ' validated.
        If Trim(txt_UF.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Código do Estado/UF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        ' Verifica_ErrorProvider looks at every error on the form, including those left by
        ' txt_UF_Validating.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If

        ' Only reached when no errors remain, so the stored code is one that was validated.
        Codigo_Pesquisado = txt_UF.Text

        Me.Close()
    End Sub
End Class
