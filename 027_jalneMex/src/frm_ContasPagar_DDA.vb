' A Windows form that takes a folder, company and branch codes, a date range and a checking
' account, then on Execute looks up the account's bank code and chooses a bank-specific DDA
' export. Load fills defaults from shared values and the main form's period text before the user
' edits anything. Most handlers send exceptions to Trata_Erros with the method name.
' Double-clicking a tree node whose text starts with "Navega para....:" opens the path after that
' prefix.
Partial Public Class frm_ContasPagar_DDA
    Inherits System.Windows.Forms.Form

    Private Sub btn_PesqArquivo_Click(sender As System.Object, e As System.EventArgs) Handles btn_PesqArquivo.Click

        Try


            If fdb_DestinoArquivo.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                txt_Caminho_Arquivo.Text = fdb_DestinoArquivo.SelectedPath
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_ContasPagar_DDA_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            ' The form closes only on the Cd_Sair key without Shift.
            If e.KeyCode = Cd_Sair And e.Shift = False Then

                e.Handled = False
                Me.Close()

            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_ContasPagar_DDA_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_ContasPagar_DDA_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Try

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            ' This default path is replaced whenever the folder dialog returns OK.
            txt_Caminho_Arquivo.Text = "C:\Remessa_arquivos"
            txt_Empresa.Text = Codigo_Empresa
            txt_Filial.Text = Codigo_Filial

            ' The codes are joined directly into the lookup filters, so each lookup runs only when
            ' its code is numeric. The branch lookup also needs the company code as codigo_matriz.
            If IsNumeric(txt_Empresa.Text) = True Then
                lbl_Empresa.Text = Busca_Campo_Tabela(Me.Name, "nome", "Empresas", " codigo_empresa = " & txt_Empresa.Text, "")
                If IsNumeric(txt_Filial.Text) = True Then
                    lbl_Filial.Text = Busca_Campo_Tabela(Me.Name, "nome_fantasia", "Empresas", "codigo_empresa = " & txt_Filial.Text & " and codigo_matriz = " & txt_Empresa.Text, "")
                End If
            End If

            ' Mid is 1-based. This reads a 10-character start date at position 1 and an end date
            ' from position 14, which skips a 3-character separator at positions 11 to 13.
            txt_DtInicial.Text = Mid(frm_Principal.st_Periodo.Text, 1, 10)
            txt_DtFinal.Text = Mid(frm_Principal.st_Periodo.Text, 14, 24)



        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub Carrega_Imagens()
        Try

            bar_Menu.ImageList = img_Menus

            ' These are fixed indexes into img_Menus, so reordering that list changes which icon
            ' each button shows.
            btn_Ajuda.Image = img_Menus.Images(7)
            btn_Executar.Image = img_Menus.Images(20)
            btn_Sair.Image = img_Menus.Images(9)

        Catch

            MsgBox(Err.Description)

        End Try

    End Sub

    Private Sub btn_Executar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Executar.Click

        Try
            ''Tipo de bancos

            Dim Cod_banco As String


            ' A non-numeric account stops here. Without this check, its text would go into the
            ' bank lookup filter.
            If IsNumeric(txt_Conta_Corrente.Text) = False Then
                Call Provider_Erro(ErrorProvider, txt_Conta_Corrente, "Conta Corrente não pode ficar em branco, favor verificar!")
                Exit Sub
            Else
                Cod_banco = Busca_Campo_Tabela("Contas_Receber", "Cod_Banco", "Bancos", "Codigo_Banco = " & txt_Conta_Corrente.Text, "")
            End If


            ' Cod_banco is a string matched against integer cases. Case 1 does nothing and shows
            ' no message. Only 341 reaches an export.
            Select Case Cod_banco

                Case 1

                Case 341

                    Exportar_DDA_Itau()

                Case Else
                    MsgBox("Opção selecionada não passível de exportação de dados.",
                                                    vbInformation + vbOKOnly, My.Application.Info.Title)
                    Exit Sub
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub TreeView_DoubleClick(sender As Object, e As System.EventArgs) Handles TreeView.DoubleClick

        Dim Partes() As String
        Dim Caminho As String

        If TreeView.SelectedNode Is Nothing Then
            Exit Sub
        End If

        ' 16 is the length of the prefix, so any other node is ignored.
        If Mid(TreeView.SelectedNode.Text, 1, 16) <> "Navega para....:" Then
            Exit Sub
        End If

        ' Splitting on the prefix leaves an empty Partes(0) and the text after the prefix in
        ' Partes(1). That text is used as-is, including any leading space.
        Partes = Split(TreeView.SelectedNode.Text, "Navega para....:")

        Caminho = Partes(1)

        ' This handler has no Try block, so a failure here is not passed to Trata_Erros.
        Process.Start(Caminho)

    End Sub

End Class
