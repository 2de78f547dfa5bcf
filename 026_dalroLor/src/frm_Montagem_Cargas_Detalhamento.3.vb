' Helpers for the load-detail form that check the current user's access, attach toolbar images and
' normalize the totals labels. Get_Permissao_User_OLD queries permissions through the shared
' CnBanco connection into the TbPermissoes recordset and marks the window read-only.
' Carrega_Imagens borrows icons from the main form's image list. Formata_Campos rewrites every
' total as a two-decimal number. Each routine posts progress to the main form's status bar and
' sends exceptions to Trata_Erros with its own method name.
Imports ADODB

Partial Public Class frm_Montagem_Cargas_Detalhamento
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the blocking database query runs.
            Application.DoEvents()

            With TbPermissoes

                .ActiveConnection = CnBanco
                ' A client-side cursor fetches the result set locally before the fields below are
                ' read.
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            ' Rows are filtered by this form's Name and the logged-in user's code, so permissions
            ' are per form and per user.
            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)

            Sql = String.Empty

            ' The title gets the suffix only when insert, delete and alter are all False. For
            ' example, X_INCLUIR True with the others False leaves the title unchanged. Each call
            ' appends the suffix again.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                Me.Text = Me.Text & " - SOMENTE LEITURA"

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Function

    Private Sub Carrega_Imagens()

        Try

            ' Image indexes are positions in frm_Principal.img_Menus. An index past the end
            ' throws, and the buttons after it keep no image.
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            Me.btn_Executar.Image = frm_Principal.img_Menus.Images.Item(20)
            Me.btn_Todos.Image = frm_Principal.img_Menus.Images.Item(58)
            Me.btn_Nenhum.Image = frm_Principal.img_Menus.Images.Item(17)
            Me.btn_Limpar.Image = frm_Principal.img_Menus.Images.Item(23)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Non-numeric text, including empty, becomes 0 so the CDbl calls below cannot fail.
            ' For example, "" becomes "0", then "0.00".
            If Not IsNumeric(txt_VlCarga.Text) Then txt_VlCarga.Text = 0
            If Not IsNumeric(lbl_NrPeso_Bruto_Carga.Text) Then lbl_NrPeso_Bruto_Carga.Text = 0
            If Not IsNumeric(lbl_NrPeso_Liquido_Carga.Text) Then lbl_NrPeso_Liquido_Carga.Text = 0
            If Not IsNumeric(lbl_NrItens_Carga.Text) Then lbl_NrItens_Carga.Text = 0
            If Not IsNumeric(lbl_VlTotal_Carga.Text) Then lbl_VlTotal_Carga.Text = 0
            If Not IsNumeric(lbl_NrPeso_Bruto_Pesquisado.Text) Then lbl_NrPeso_Bruto_Pesquisado.Text = 0
            If Not IsNumeric(lbl_NrPeso_Liquido_Pesquisado.Text) Then lbl_NrPeso_Liquido_Pesquisado.Text = 0
            If Not IsNumeric(lbl_NrItens_Pesquisado.Text) Then lbl_NrItens_Pesquisado.Text = 0
            If Not IsNumeric(lbl_VlTotal_Pesquisado.Text) Then lbl_VlTotal_Pesquisado.Text = 0

            ' "Standard" gives thousands separators and two decimals in the current culture, so
            ' 1234.5 becomes "1,234.50". Item counts also get two decimals.
            txt_VlCarga.Text = Format(CDbl(txt_VlCarga.Text), "Standard")
            lbl_NrPeso_Bruto_Carga.Text = Format(CDbl(lbl_NrPeso_Bruto_Carga.Text), "Standard")
            lbl_NrPeso_Liquido_Carga.Text = Format(CDbl(lbl_NrPeso_Liquido_Carga.Text), "Standard")
            lbl_NrItens_Carga.Text = Format(CDbl(lbl_NrItens_Carga.Text), "Standard")
            lbl_VlTotal_Carga.Text = Format(CDbl(lbl_VlTotal_Carga.Text), "Standard")
            lbl_NrPeso_Bruto_Pesquisado.Text = Format(CDbl(lbl_NrPeso_Bruto_Pesquisado.Text), "Standard")
            lbl_NrPeso_Liquido_Pesquisado.Text = Format(CDbl(lbl_NrPeso_Liquido_Pesquisado.Text), "Standard")
            lbl_NrItens_Pesquisado.Text = Format(CDbl(lbl_NrItens_Pesquisado.Text), "Standard")
            lbl_VlTotal_Pesquisado.Text = Format(CDbl(lbl_VlTotal_Pesquisado.Text), "Standard")

            ' This is reached only on success. After an exception, the status bar keeps
            ' "Formatando Campos".
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
