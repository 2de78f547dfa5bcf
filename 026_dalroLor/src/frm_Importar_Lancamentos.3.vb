' Part of the lancamentos import form: loads the current user's option flags and discount limit
' into fields, checks this form's permissions to mark the window read-only, gives the toolbar
' buttons icons from the main form, opens the import report for the current user, and fills tax
' rates for a product from its tax grid. Results go into shared fields rather than return values,
' and every method hands any exception's message plus its own name to Trata_Erros instead of
' rethrowing.
Imports ADODB
Imports Mivorio.Utilitarios

Partial Public Class frm_Importar_Lancamentos
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies seven columns of the logged-in user's row into fields. If no row matches, reading
    ''' Fields throws, the catch reports it, and the fields keep their earlier values.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações do Usuário."
            ' Lets the status bar repaint before the blocking query runs.
            Application.DoEvents()
            Dim Rst_Configuracoes_Usuarios As New RecordSet, Ds_Sql As String = ""

            With Rst_Configuracoes_Usuarios
                .ActiveConnection = CnBanco : .CursorLocation = CursorLocationEnum.adUseClient

                Ds_Sql = "SELECT X_PERMITIR_INFORMAR_ALMOXARIFADO, X_ALTERA_VALOR_FATURAMENTO, X_COMISSAO_NF, X_ALTERAR_CME, X_ALTERAR_ICMS, PR_MAXIMO_DESCONTO_SAIDAS, X_PERMITE_ALTERAR_VENDEDOR FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & Codigo_Usuario
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, , Rst_Configuracoes_Usuarios, Ds_Sql)
                Ds_Sql = String.Empty

                X_Comissao_NF = .Fields("X_COMISSAO_NF").Value : X_Altera_ICMS = .Fields("X_ALTERAR_ICMS").Value
                X_Altera_CME = .Fields("X_ALTERAR_CME").Value : Pr_Maximo_Desconto_Usuario = .Fields("PR_MAXIMO_DESCONTO_SAIDAS").Value
                X_Permitir_Usuario_Almoxarifado = .Fields("X_PERMITIR_INFORMAR_ALMOXARIFADO").Value : X_Altera_Valor_Faturamento = .Fields("X_ALTERA_VALOR_FATURAMENTO").Value
                X_Permite_Alterar_Vendedor = .Fields("X_PERMITE_ALTERAR_VENDEDOR").Value
                .Close()
            End With

            Rst_Configuracoes_Usuarios = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
	''' <summary>
	''' Queries the permission view for this form's name and the current user through the shared
	''' TbPermissoes recordset.
	''' </summary>
	Private Function Get_Permissao_User_OLD() As Byte
		Try
            st_Pesquisa.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            Dim Ds_Sql As String = ""

            With TbPermissoes
                .ActiveConnection = CnBanco : .CursorLocation = CursorLocationEnum.adUseClient

                Ds_Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, , TbPermissoes, Ds_Sql)
                Ds_Sql = String.Empty

                ' The caption gets the read-only suffix only when include, delete and alter are
                ' all False; any one granted leaves the caption unchanged.
                If .Fields("X_INCLUIR").Value = False And .Fields("X_EXCLUIR").Value = False And .Fields("X_ALTERAR").Value = False Then
                    Me.Text &= " - SOMENTE LEITURA"
                End If
			End With
		Catch ex As Exception
			Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
	End Function
    ''' <summary>
    ''' Each button takes a fixed index from the main form's image list; an index past the list's
    ''' end throws and is reported.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
			bar_Menu.ImageList = frm_Principal.img_Menus
			btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
			btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
			btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
			btn_Executar.Image = frm_Principal.img_Menus.Images(20)
			btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
			btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
			btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Agrupar_Produtos.Image = frm_Principal.img_Menus.Images(121)
            btn_Salvar_Configuracao.Image = frm_Principal.img_Menus.Images(165)
        Catch ex As Exception
			Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
	Private Sub Relatorio()
		Try
			st_Pesquisa.Text = "Aguarde... Configurando Relatório."
			Application.DoEvents()

			Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Limits the report to rows of the temporary import table whose CD_USUARIO is the
            ' current user, so only that user's imported rows are printed.
            Ds_Formula_Relatorio = "{TMP_IMPORTAR_FATURAMENTO.CD_USUARIO} = " & Codigo_Usuario
            Centra_Relatorio("rel_Importar_Lancamentos.lay", "IMPORTAR LANÇAMENTOS.", "Relatório de Importação de Lançamentos", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Get_Impostos(X_Buscou_CME As Boolean, Cod_Produto As String)
        Try
            ' PIS and COFINS are reset first, so a non-numeric code or a zero rate in the grid
            ' leaves them at "0" instead of the previous product's rates.
            Al_COFINS = "0" : Al_PIS = "0"

            ' Exits after that reset, so the ICMS, ST and CME fields keep whatever the last
            ' product set.
            If Not IsNumeric(Cod_Produto) Then
                Exit Sub
            End If

            'BUSCA ALIQUOTA PARA CALCULAR ICMS
            Ds_Grade_Tributaria = Get_Grade_Tributaria(Me, "", txt_Cliente.Text, Cod_Produto, Me.Ds_UF_Entidade, False, 0L, 0L)

            If Ds_Grade_Tributaria.Tables.Count > 0 Then
                If Ds_Grade_Tributaria.Tables(0).Rows.Count > 0 Then
                    ' The grid's CME is taken only when the caller has not already found one, and
                    ' only if it is numeric.
                    If X_Buscou_CME = False Then
                        If IsNumeric(Ds_Grade_Tributaria.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString) Then
                            Cod_CME = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString
                            Ds_CME = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("DS_CME_SAIDA").ToString
                        End If
                    End If

                    ' Uses the grid's reduction only when it is numeric and above zero. A blank or
                    ' "0" value falls through to Validar_Reducao, which is given the current
                    ' Pr_Reducao_ICMS.
                    If IsNumeric(Ds_Grade_Tributaria.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString) AndAlso Ds_Grade_Tributaria.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString > 0 Then
                        Pr_Reducao_ICMS = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString
                    Else
                        Pr_Reducao_ICMS = Validar_Reducao(Me, Cod_Produto, Pr_Reducao_ICMS)
                    End If

                    ' These four values are copied as text without checks.
                    Pr_Reducao_ICMSST = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMSST").ToString
                    Aliquota_Margem_ST = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString

                    Aliquota_ICMS = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_ICMS").ToString
                    Aliquota_ICMS_ST = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_ICMS_SUBST").ToString

                    ' The text is converted for the numeric comparison. A positive rate replaces
                    ' the "0" set above, and text that can't be converted throws into the catch.
                    If Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_PIS").ToString > 0 Then
                        Al_PIS = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_PIS").ToString
                    End If
                    If Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_COFINS").ToString > 0 Then
                        Al_COFINS = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_COFINS").ToString
                    End If


                Else
                    ' The grid returned no rows, so only the ICMS reduction is refreshed and the
                    ' other rate fields keep their prior values.
                    Pr_Reducao_ICMS = Validar_Reducao(Me, Cod_Produto, Pr_Reducao_ICMS)
                End If
            Else
                Pr_Reducao_ICMS = Validar_Reducao(Me, Cod_Produto, Pr_Reducao_ICMS)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
End Class
