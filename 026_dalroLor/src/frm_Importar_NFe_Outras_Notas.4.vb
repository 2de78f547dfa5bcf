' Handles the event handlers for picking an NF-e XML file, starting the search, and entering the
' stock nature code. The file button opens an XML picker and puts the chosen path into
' ed_ArquivoXML. The code field accepts keystrokes only as filtered by Numeros. On leaving the
' field, the code is checked against TBL_CME for transaction 1 and the current company, and its
' description is shown in lbl_CME. Every handler except the focus and key-press ones sends
' exceptions, tagged with its method name, to Trata_Erros.
Imports System.IO
Partial Public Class frm_Importar_NFe_Outras_Notas
    Inherits System.Windows.Forms.Form

    Private Sub btn_Executar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Executar.Click
        Try
            ' Sends the keystroke of the key configured in Cd_Pesquisar, so the search runs
            ' through the same key handling as if the user had pressed it.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Arquivo_XML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Arquivo_XML.Click
        Try
            Dim Dialog As New OpenFileDialog
            Dim Caminho As String

            Dialog.Title = "Selecione o Arquivo NF-e"
            ' A configured NF-e folder is created when missing so the dialog can open there; with
            ' no folder configured, it opens in the application directory.
            If Trim(Ds_Caminho_NFE) <> "" Then
                If Directory.Exists(Ds_Caminho_NFE) = False Then
                    Directory.CreateDirectory(Ds_Caminho_NFE)
                End If
                Dialog.InitialDirectory = Ds_Caminho_NFE
            Else
                Dialog.InitialDirectory = My.Application.Info.DirectoryPath
            End If
            Dialog.Filter = "Documento (*.xml) |*.xml"
            ' Cancelling the dialog leaves the previous path in ed_ArquivoXML untouched.
            If Dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Caminho = Dialog.FileName
                ed_ArquivoXML.Text = Caminho
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_CME.GotFocus
        ComFocus(Me, txt_CME, "Código da Natureza do Estoque.", 0)
    End Sub

    Private Sub txt_CME_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_CME.LostFocus
        SemFocus(Me, txt_CME, 1)
    End Sub

    Private Sub txt_CME_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME.KeyPress
        ' Replaces each typed character with whatever Numeros returns for its code, which is how
        ' input to this field is filtered.
        e.KeyChar = Convert.ToChar(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_CME_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CME.KeyDown
        Try
            ' The lookup key opens the same CME search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_CME_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME.Validating
        Try
            ' An empty code shows the error but does not set Cancel, so focus may still leave the
            ' field.
            If txt_CME.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_CME.Text = ""
                Exit Sub
            End If
            ' *** Se o Campo Nao foi Alterado ***
            If txt_CME.Text = txt_DescCampo Then
                Exit Sub
            Else
                ' *** Valida Codigo Numerico ***
                If IsNumeric(txt_CME.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
                    ' Lets the status text repaint before the query blocks the form.
                    Application.DoEvents()
                    Dim Rst As New ADODB.Recordset
                    Dim St_sql As String
                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With
                    ' *** Pesquisa Elementar ***
                    St_sql = "SELECT DS_CME, X_INFORMAR_CONTA_CTB_ENTRADAS FROM DBO.TBL_CME WHERE (CD_CME = " & txt_CME.Text & ") AND (CD_TRANSACAO = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, St_sql)
                    St_sql = String.Empty
                    If Rst.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancel keeps focus in the field until a code that exists is entered.
                        e.Cancel = True
                    Else
                        lbl_CME.Text = CStr(Rst.Fields("DS_CME").Value)
                        ' Passing an empty message clears any earlier error on the field.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Rst.Close()
                    Rst = Nothing
                Else
                    ' Non-numeric text shows the error without cancelling, unlike the not-found
                    ' case.
                    lbl_CME.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CME_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CME.Click
        Try
            ' Records this form's name in the shared frm_Nome before the lookup form is shown.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
