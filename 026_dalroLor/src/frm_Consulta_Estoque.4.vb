' Prepares the stock lookup form from shared and database data: it takes button and navigation
' images from the main form's image list, checks the current user's permissions for this form, and
' reads the branch's decimal setting to format price columns in four grids. Each routine traps its
' own exceptions and passes the message, the running method's name and the form name to
' Trata_Erros instead of letting them propagate. The two database routines post a status message
' on the main form before querying.
Partial Public Class frm_Consulta_Estoque
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Imagens()
        Try
            ' The navigation bar gets the whole shared list so its items can refer to images by
            ' index, while each button below takes one fixed image.
            Me.nav_Bar.ImageList = frm_Principal.img_Menus

            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Cotacao_Compra.Image = frm_Principal.img_Menus.Images(19)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim Sql_Query As String
            ' Single quotes in the form name are doubled so the SQL string literal stays well
            ' formed; the user code is appended as a number.
            Sql_Query = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Replace(Me.Name, "'", "''") & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                    Me.Name,
                                    0,
                                    TbPermissoes,
                                    Sql_Query)
            Sql_Query = String.Empty

            ' With no matching row, reading these fields raises an error, which the Catch handles,
            ' so the title is left unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' The read-only tag is added only when insert, delete and update are all denied;
                ' any one permission keeps the normal title.
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Configuracoes_Filial()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim TbFilial As New ADODB.Recordset
            Dim Sql_Query As String
            Sql_Query = ""

            With TbFilial
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Sql_Query = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, X_USA_CONTROLE_ENTREGA, X_NOME_VENDA_MATERIAIS, NR_RENASEM FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                    Me.Name,
                                    0,
                                    TbFilial,
                                    Sql_Query)
            Sql_Query = String.Empty

            ' A missing branch row or a non-numeric setting both fall back to 2 decimal places.
            If TbFilial.RecordCount > 0 Then
                If IsNumeric(TbFilial.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                    Numero_Casas_Decimais_Vl_Unitario = CInt(TbFilial.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value)
                Else
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If
            Else
                Numero_Casas_Decimais_Vl_Unitario = 2
            End If

            ' A setting of 0 or less leaves the designer's formats in place. With 3, each column
            ' gets format "n3", so 1234.5 shows as 1,234.500 in an en-US culture.
            If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                Me.dgv_Estoque.Columns("VL_VENDA").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario

                Me.dgv_Estoque.Columns("VL_MINIMO_VENDA").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario

                Me.dgv_Estoque.Columns("VL_VENDA_COM_IPI").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario

                Me.dgv_Lotes.Columns("VL_VENDA_LOTE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                Me.dgv_Lotes.Columns("VL_MINIMO_VENDA_LOTE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario

                Me.dgv_Genericos.Columns("VL_VENDA_SIMILARES").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                Me.dgv_Genericos.Columns("VL_MINIMO_VENDA_SIMILARES").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                Me.dgv_Agregados.Columns("VL_VENDA_AGREGADO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                Me.dgv_Agregados.Columns("VL_MINIMO_VENDA_AGREGADO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
            End If

            ' The recordset is closed here only on the success path.
            TbFilial.Close()
            TbFilial = Nothing

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
