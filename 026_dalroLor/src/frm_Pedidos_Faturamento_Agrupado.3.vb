' Holds helper routines used only by this form: one binds toolbar and navigation images from the
' main form's shared image list, one checks the current user's access flags for this form, and one
' renumbers the user's staged import rows. The database routines write progress to the main form's
' status bar and call Application.DoEvents so the text appears before the query runs. Each routine
' catches its own exceptions and passes the message plus its method name to Trata_Erros, so
' failures are reported instead of reaching the caller.
Partial Public Class frm_Pedidos_Faturamento_Agrupado

#Region "ROTINAS EXCLUSIVAS DO FORMULÁRIO"

    ''' <summary>
    ''' Images are chosen by fixed positions in frm_Principal.img_Menus, so reordering that list
    ''' changes the icons here; an index outside the list raises, and the buttons after it keep no
    ''' image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_NFE.Image = frm_Principal.img_Menus.Images(24)
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Abrir.Image = frm_Principal.img_Menus.Images(78)
            btn_Selecionar.Image = frm_Principal.img_Menus.Images(58)
            btn_Desmarcar.Image = frm_Principal.img_Menus.Images(17)
            btn_Impressao_Coletiva_Boleto.Image = frm_Principal.img_Menus.Images(40)
            btn_Email.Image = frm_Principal.img_Menus.Images(153)
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            Dim SQL As String = ""
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            ' Looks up the permission row for this form's Name and the logged-in user; only the
            ' first row returned is read below.
            SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)
            SQL = String.Empty
            ' The title is marked read-only only when the include, delete and alter flags are all
            ' False; if no row matched, reading Fields fails and the error goes to Trata_Erros.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Ajusta_NrItens()
        Dim TB_TEMP As ADODB.Recordset = New ADODB.Recordset
        Try
            frm_Principal.st_Status.Text = "Aguarde... Ajustando Itens."
            Application.DoEvents()
            Dim SQL As String
            With TB_TEMP
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            ' Only the current user's staged rows are read, so other users' rows in the same table
            ' keep their numbering.
            SQL = "SELECT * FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                  "WHERE (CD_USUARIO = " & Codigo_Usuario & ")"
            ' RecordCount below is reliable because the cursor was set to client-side above.
            TB_TEMP.Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
            Codigo_Pesquisado = 0
            SQL = String.Empty
            If TB_TEMP.RecordCount > 0 Then
                TB_TEMP.MoveFirst()
                Dim WCont As Long = 1

                While Not TB_TEMP.EOF
                    ' Each row's CD_ITEM becomes its 1-based position in the order the recordset
                    ' returns rows, e.g. three rows get 1, 2 and 3; with no ORDER BY that order is
                    ' whatever the server returns.
                    CnBanco.Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET CD_ITEM = " & WCont & " WHERE CD_ID = " & TB_TEMP.Fields("CD_ID").Value)
                    WCont += 1

                    TB_TEMP.MoveNext()
                End While
            End If

            TB_TEMP.Close()
            TB_TEMP = Nothing
            frm_Principal.st_Status.Text = "Pronto."
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            Call Fechar_Recordset(TB_TEMP)
        End Try
    End Sub

#End Region

End Class
