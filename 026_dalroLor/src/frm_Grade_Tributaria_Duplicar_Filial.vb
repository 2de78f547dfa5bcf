' A dialog that lets the user pick a branch by its numeric code and hands the chosen code back
' through the shared Codigo_Pesquisado. Load zeroes that shared value. Validating looks the code
' up in the SEL_EMPRESAS_FILIAIS view, shows the branch name and records or clears an
' ErrorProvider error. btn_Executar accepts the code only when the form holds no ErrorProvider
' errors, then closes. Closing is routed through the Cd_Sair key or Escape, and FormClosed clears
' the shared frm_Nome and frm_Chamou.
Imports ADODB

Public Class frm_Grade_Tributaria_Duplicar_Filial

    Dim frm_Chamou_Tela As String = ""

    Private Sub Carrega_Imagens()

        Try

            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            ' The indexes point into the shared frm_Principal.img_Menus list, so reordering that
            ' list changes these icons.
            Me.btn_Executar.Image = frm_Principal.img_Menus.Images.Item(20)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub frm_Grade_Tributaria_Duplicar_Filial_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Try

            ' These are shared globals, so they are blanked on close to keep later forms from
            ' reading this form's values.
            frm_Nome = String.Empty
            frm_Chamou = String.Empty

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Grade_Tributaria_Duplicar_Filial_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Try

            ' The form closes only when Cd_Sair is pressed without Shift; btn_Sair reaches this
            ' handler by sending that same key.
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub frm_Grade_Tributaria_Duplicar_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        Try

            Select Case Asc(e.KeyChar)
                Case Keys.Enter
                    ' Enter is handed to Enter_Tab, so it moves between fields and never submits
                    ' the form directly.
                    Call Enter_Tab(Me, e)
                Case Keys.Escape
                    Me.Close()
                Case Else
                    'espaço para auto complete.
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Grade_Tributaria_Duplicar_Filial_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            ' Codigo_Pesquisado is shared, so it is zeroed on each load and stays 0 until a branch
            ' is validated or confirmed here.
            Codigo_Pesquisado = 0

            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
   
    Private Sub frm_Grade_Tributaria_Duplicar_Filial_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            ' frm_Nome is copied here before btn_Filial_Click overwrites it with this form's own
            ' name.
            frm_Chamou_Tela = frm_Nome

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#Region "Botões"

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try

            ' The key name for Cd_Sair comes from Busca_Descricao_Tecla and is wrapped in braces
            ' so SendKeys treats it as a named key, which the KeyDown handler then closes on.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "TextBox"

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, Me.txt_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, Me.txt_Filial, 1)
    End Sub
    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each typed character is replaced by whatever character code Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the same branch search as btn_Filial.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try

            ' Empty or non-numeric text skips the query and is flagged as required. e.Cancel is
            ' never set, so focus can still leave the field; the block on bad input comes from
            ' btn_Executar checking the ErrorProvider.
            If IsNumeric(txt_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                ' DoEvents lets the status text repaint before the query runs.
                Application.DoEvents()

                Dim rst_Pesquisa As Recordset = New Recordset
                Dim _SQL As String = ""

                With rst_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The text is converted with CLng before it is joined into the SQL. For example,
                ' "12" gives "... WHERE CD_FILIAL = 12".
                _SQL = "SELECT CD_EMPRESA, CD_FILIAL, DS_FILIAL, DS_UF, X_PAF_ECF, X_INTEGRACAO_WEBSERVICE, DS_URL_WEBSERVICE, CD_EMPRESA_MIVORIO, CD_FILIAL_MIVORIO, ISNULL(NR_EAN,0) AS NR_EAN FROM DBO.SEL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " + CLng(txt_Filial.Text).ToString()
                Try
                    ' If the query throws, the Finally below still closes the recordset, and the
                    ' outer Catch reports the error.
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst_Pesquisa, _SQL)

                    _SQL = String.Empty

                    ' A match clears an earlier error. With no match, the label is cleared and an
                    ' error is flagged that blocks btn_Executar.
                    If rst_Pesquisa.RecordCount > 0 Then
                        lbl_Filial.Text = rst_Pesquisa.Fields("DS_FILIAL").Value
                        ' The branch code from the database is stored right away, before
                        ' btn_Executar is clicked.
                        Codigo_Pesquisado = rst_Pesquisa.Fields("CD_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        lbl_Filial.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Filial não Cadastrada.", ErrorIconAlignment.MiddleLeft)
                    End If
                Finally
                    ' The recordset is closed whether or not a row matched.
                    Fechar_Recordset(rst_Pesquisa)
                    rst_Pesquisa = Nothing
                End Try

            Else

                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "O Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Pesquisa Filial"
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click

        Try

            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Menu Barra"

    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click

        ' This check covers a field the user never entered, since Validating would not have run
        ' and no error would be set.
        If Trim(txt_Filial.Text) = "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        ' Any error still on a control of this form blocks the confirmation and moves focus to the
        ' first flagged field.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
        Else
            ' The text is converted implicitly to the shared code. Because it passed the checks
            ' above, it should match a branch already found in Validating.
            Codigo_Pesquisado = txt_Filial.Text
            Me.Close()
        End If

    End Sub

#End Region

End Class
