' Finds entity records for maintenance using the filter fields on the form and shows the matches
' in a grid. Localizar first deletes the current user's rows from a temporary table. It then
' builds a WHERE clause from the filled text boxes and combos and copies the matching rows from
' the selection view into that table, stamped with the user's code, before calling Carrega_Grid.
' Carrega_Grid reads those rows back through a view into the shared dataset and binds them to the
' grid. Each step reports progress on the main form's status bar and catches exceptions, passing
' them to Trata_Erros with the method name.
Imports ADODB
Imports System.Data.OleDb

Partial Public Class frm_Entidades_Manutencao
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Looks up the current user's permission row for this form by form name and user code, and
    ''' marks the window title as read-only when the row grants none of the three rights.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the database call blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                ' A client-side cursor is set before the recordset is opened, so the result is
                ' fetched to the client.
                .CursorLocation = Adodb.CursorLocationEnum.adUseClient


                Dim ShSQLStr As String

                ShSQLStr = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" + Me.Name + "') AND (CD_CODUSUARIO = " + CStr(Variaveis.Codigo_Usuario) + ")"
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, ShSQLStr)
                ShSQLStr = String.Empty
                ' The suffix is added only when all three flags are False; if any flag is True the
                ' title stays unchanged. If the query returns no row, reading Fields raises an ADO
                ' error, and that error ends in the Catch.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text + " - SOMENTE LEITURA"
                End If
            End With

        Catch Except As Exception
            Trata_Erros(Except.Message + vbNewLine +
                        "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Function


    Private Sub Carrega_Imagens()
        Try

            ' The menu bar and the buttons share the main form's image list, so each index below
            ' must exist in img_Menus. An out-of-range index throws, leaves the remaining buttons
            ' without images and sends the error to Trata_Erros.
            bar_Menu.ImageList = dalroLor.frm_Principal.img_Menus

            btn_Pesquisar.Image = dalroLor.frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = dalroLor.frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = dalroLor.frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = dalroLor.frm_Principal.img_Menus.Images(9)
            btn_Executar.Image = dalroLor.frm_Principal.img_Menus.Images(20)

            btn_Todos.Image = dalroLor.frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = dalroLor.frm_Principal.img_Menus.Images(17)
            btn_Limpar.Image = dalroLor.frm_Principal.img_Menus.Images(23)

        Catch Except As Exception
            Trata_Erros(Except.Message + vbNewLine +
                        "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that a semicolon-separated list holds only whole numbers and returns the text
    ''' unchanged, so it can be placed into the SQL filter. Each item is trimmed before
    ''' Long.TryParse, so "3; 7" passes. An empty item, as in "", "3;" or "3;;7", or a non-number
    ''' such as "3a", throws an ArgumentException naming that item.
    ''' </summary>
    Private Function Somente_Codigos(ByVal Texto As String) As String
        Dim Codigo As Long
        For Each Item As String In Split(Texto, ";")
            If Not Long.TryParse(Trim(Item), Codigo) Then
                Throw New ArgumentException("Código inválido: " + Item)
            End If
        Next
        Return Texto
    End Function

    Private Sub Localizar()
        Try

            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' This user's old rows are deleted first so the grid shows only this search's result;
            ' rows of other users, told apart by CD_USUARIO, are kept. If a later step throws,
            ' this user's rows stay deleted.
            CnBanco.Execute("DELETE FROM DBO.TMP_ENTIDADES_MANUTENCAO WHERE CD_USUARIO = " + CStr(Variaveis.Codigo_Usuario))

            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Gerando Filros."
            Application.DoEvents()

            Dim ShSQLStr As String = ""

            ' The clause always starts with CD_ENTIDADE > 0, so every later condition can be
            ' appended with a leading AND.
            ShSQLStr = "(CD_ENTIDADE > 0)"

            ' The range is added only when the final code is filled, and the initial code is
            ' validated too, so an empty initial box throws and the search stops in the Catch.
            ' Example: initial "10" and final "20" add AND (CD_ENTIDADE BETWEEN 10 AND 20).
            If Trim(txt_CodEntidade_Final.Text) <> "" Then
                ShSQLStr = ShSQLStr + " AND (CD_ENTIDADE BETWEEN " + Somente_Codigos(txt_CodEntidade_Inicial.Text) + " AND " + Somente_Codigos(txt_CodEntidade_Final.Text) + ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                ' Each semicolon becomes an OR on the same column inside one pair of parentheses;
                ' "5;8" gives AND (CD_ENTIDADE = 5 OR CD_ENTIDADE = 8). The list filters below
                ' follow the same pattern.
                ShSQLStr = ShSQLStr + " AND (CD_ENTIDADE = " + Replace(Somente_Codigos(txt_Entidade.Text), ";", " OR CD_ENTIDADE = ") + ")"
            End If

            If Trim(txt_Tipo.Text) <> "" Then
                ShSQLStr = ShSQLStr + " AND (CD_TIPO = " + Replace(Somente_Codigos(txt_Tipo.Text), ";", " OR CD_TIPO = ") + ")"
            End If

            If Trim(txt_Classificacao.Text) <> "" Then
                ShSQLStr = ShSQLStr + " AND (CD_CLASSIFICACAO = " + Replace(Somente_Codigos(txt_Classificacao.Text), ";", " OR CD_CLASSIFICACAO = ") + ")"
            End If

            If Trim(txt_Regiao.Text) <> "" Then
                ShSQLStr = ShSQLStr + " AND (CD_REGIAO = " + Replace(Somente_Codigos(txt_Regiao.Text), ";", " OR CD_REGIAO = ") + ")"
            End If

            If Trim(txt_Origem.Text) <> "" Then
                ShSQLStr = ShSQLStr + " AND (CD_ORIGEM = " + Replace(Somente_Codigos(txt_Origem.Text), ";", " OR CD_ORIGEM = ") + ")"
            End If

            If Trim(txt_Transportador.Text) <> "" Then
                ShSQLStr = ShSQLStr + " AND (CD_TRANSPORTADOR = " + Replace(Somente_Codigos(txt_Transportador.Text), ";", " OR CD_TRANSPORTADOR = ") + ")"
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                ShSQLStr = ShSQLStr + " AND (CD_CARTEIRA = " + Replace(Somente_Codigos(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ") + ")"
            End If

            If Trim(txt_Forma_Pagamento.Text) <> "" Then
                ShSQLStr = ShSQLStr + " AND (CD_FORMA_PAGAMENTO = " + Replace(Somente_Codigos(txt_Forma_Pagamento.Text), ";", " OR CD_FORMA_PAGAMENTO = ") + ")"
            End If

            If Trim(txt_Tabela_Preco.Text) <> "" Then
                ShSQLStr = ShSQLStr + " AND (CD_TABELA_PRECO = " + Replace(Somente_Codigos(txt_Tabela_Preco.Text), ";", " OR CD_TABELA_PRECO = ") + ")"
            End If

            If Trim(txt_Moeda.Text) <> "" Then
                ShSQLStr = ShSQLStr + " AND (CD_MOEDA = " + Replace(Somente_Codigos(txt_Moeda.Text), ";", " OR CD_MOEDA = ") + ")"
            End If

            If Trim(txt_Frete.Text) <> "" Then
                ShSQLStr = ShSQLStr + " AND (CD_FRETE = " + Replace(Somente_Codigos(txt_Frete.Text), ";", " OR CD_FRETE = ") + ")"
            End If

            If Trim(txt_Vendedor.Text) <> "" Then
                ShSQLStr = ShSQLStr + " AND (CD_VENDEDOR = " + Replace(Somente_Codigos(txt_Vendedor.Text), ";", " OR CD_VENDEDOR = ") + ")"
            End If

            If Trim(txt_Vendedor_Indicador_Venda.Text) <> "" Then
                ShSQLStr = ShSQLStr + " AND (CD_VENDEDOR_INDICADOR = " + Replace(Somente_Codigos(txt_Vendedor_Indicador_Venda.Text), ";", " OR CD_VENDEDOR_INDICADOR = ") + ")"
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                ShSQLStr = ShSQLStr + " AND (CD_GRUPO = " + Replace(Somente_Codigos(txt_Grupo.Text), ";", " OR CD_GRUPO = ") + ")"
            End If

            If Trim(txt_UF.Text) <> "" Then
                ' The UF box is matched against CD_ESTADO, so it takes numeric codes that pass
                ' Somente_Codigos.
                ShSQLStr = ShSQLStr + " AND (CD_ESTADO = " + Replace(Somente_Codigos(txt_UF.Text), ";", " OR CD_ESTADO = ") + ")"
            End If

            If Trim(txt_Cidade.Text) <> "" Then
                ShSQLStr = ShSQLStr + " AND (CD_CIDADE = " + Replace(Somente_Codigos(txt_Cidade.Text), ";", " OR CD_CIDADE = ") + ")"
            End If

            ' The date range is added only when the final date parses. The initial date then goes
            ' through CDate as well, so an invalid initial date throws. Both dates are sent as
            ' yyyy-MM-dd text for CONVERT style 102.
            If IsDate(txt_DtFinal.Text) Then
                ShSQLStr = ShSQLStr + " AND (DT_ULTIMA_VENDA BETWEEN CONVERT(DATETIME, '" +
                                                                     Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") +
                                                                     "', 102) AND CONVERT(DATETIME, '" +
                                                                     Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") + "', 102))"
            End If

            ' Index 0 keeps active entities. Any other index, including -1 when nothing is
            ' selected, keeps inactive ones, so an X_ATIVO condition is always present.
            If cmb_Ativo.SelectedIndex = 0 Then
                ShSQLStr = ShSQLStr + " AND (X_ATIVO = 1)"
            Else
                ShSQLStr = ShSQLStr + " AND (X_ATIVO = 0)"
            End If

            ' Index 1 keeps only blocked entities and index 2 only unblocked ones; index 0 or no
            ' selection adds no billing filter.
            If cmb_Faturamento_Bloqueado.SelectedIndex = 1 Then
                ShSQLStr = ShSQLStr + " AND (X_FATURAMENTO_BLOQUEADO = 1)"
            ElseIf cmb_Faturamento_Bloqueado.SelectedIndex = 2 Then
                ShSQLStr = ShSQLStr + " AND (X_FATURAMENTO_BLOQUEADO = 0)"
            End If

            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Notas de Venda."
            Application.DoEvents()

            ' Copies the matching rows from SEL_ENTIDADES_MANUTENCAO into the temporary table,
            ' writing the user's code as a literal value in the CD_USUARIO position. The INSERT
            ' and SELECT column lists must stay in the same order.
            CnBanco.Execute("INSERT INTO DBO.TMP_ENTIDADES_MANUTENCAO " +
                                   "(CD_ENTIDADE,     " +
                                   "CD_USUARIO,         " +
                                   "CD_TIPO, " +
                                   "CD_CLASSIFICACAO, " +
                                   "CD_REGIAO, " +
                                   "CD_ORIGEM, " +
                                   "CD_TRANSPORTADOR, " +
                                   "CD_CARTEIRA, " +
                                   "CD_FORMA_PAGAMENTO, " +
                                   "CD_TABELA_PRECO, " +
                                   "CD_FRETE, " +
                                   "CD_MOEDA, " +
                                   "PR_MULTA_BOLETO, " +
                                   "PR_JUROS_BOLETO, " +
                                   "PR_DESC_BOLETO, " +
                                   "PR_DESCONTO_FINANCEIRO, " +
                                   "X_FATURAMENTO_BLOQUEADO, " +
                                   "X_EXIBIR_HISTORICO_MOVIMENTACAO, " +
                                   "DS_CIDADE)" +
                             "SELECT                                    " +
                                   "CD_ENTIDADE, " +
                                   "" + CStr(Variaveis.Codigo_Usuario) + ", " +
                                   "CD_TIPO, " +
                                   "CD_CLASSIFICACAO, " +
                                   "CD_REGIAO, " +
                                   "CD_ORIGEM, " +
                                   "CD_TRANSPORTADOR, " +
                                   "CD_CARTEIRA, " +
                                   "CD_FORMA_PAGAMENTO, " +
                                   "CD_TABELA_PRECO, " +
                                   "CD_FRETE, " +
                                   "CD_MOEDA, " +
                                   "PR_MULTA_BOLETO, " +
                                   "PR_JUROS_BOLETO, " +
                                   "PR_DESC_BOLETO, " +
                                   "PR_DESCONTO_FINANCEIRO, " +
                                   "X_FATURAMENTO_BLOQUEADO, " +
                                   "X_EXIBIR_HISTORICO_MOVIMENTACAO, " +
                                   "DS_CIDADE " +
                              "FROM DBO.SEL_ENTIDADES_MANUTENCAO " +
                             "WHERE (" + ShSQLStr + ")")

            ' The grid reloads only after the insert succeeds; an exception before this point
            ' skips the reload, and the grid keeps the previous contents.
            Carrega_Grid()

            If Not Me.ActiveControl Is Nothing Then
                ' Stores the focused control's text in the shared variable after the search.
                Variaveis.txt_DescCampo = Me.ActiveControl.Text
            End If

            dalroLor.frm_Principal.st_Status.Text = "Pronto."

        Catch Except As Exception
            Trata_Erros(Except.Message + vbNewLine +
                        "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the current user's temporary rows through the SRE view, ordered by entity code, into
    ''' the shared dataset and binds them to the grid.
    ''' </summary>
    Public Sub Carrega_Grid()
        Try

            Dim _Filtro As String = ""
            Dim _SqlStr As String = ""

            _Filtro = "(CD_ENTIDADE > 0) AND (CD_USUARIO = " + CStr(Variaveis.Codigo_Usuario) + ")"
            _SqlStr = "SELECT * FROM DBO.SRE_TMP_ENTIDADES_MANUTENCAO WHERE (" + _Filtro + ") ORDER BY CD_ENTIDADE"

            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            Loading_Inicia(False)

            ' Clearing removes the previous search's rows, since Fill adds rows to a table that
            ' already exists.
            Ds_Pesquisa.Clear()

            ' A new OLE DB adapter is built from the ADO connection's connection string, so Fill
            ' opens and closes its own OLE DB connection.
            Dt_Adapter = New OleDb.OleDbDataAdapter(_SqlStr, CnBanco.ConnectionString)

            Dt_Adapter.Fill(Ds_Pesquisa, "SRE_TMP_ENTIDADES_MANUTENCAO")

            Bs_Pesquisa.DataSource = Ds_Pesquisa
            ' DataMember names the table filled above, so the binding source exposes that table's
            ' rows rather than the dataset.
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("SRE_TMP_ENTIDADES_MANUTENCAO").TableName

            dgv_Pesquisa.DataSource = Bs_Pesquisa

            Loading_Fim(False)

            ' A RowCount of zero means the filters matched nothing and shows the notice; otherwise
            ' focus moves to the grid.
            If Me.dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." + Chr(13) + "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                Me.dgv_Pesquisa.Focus()
            End If

            ' MoveFirst makes the first record current, so the grid opens at the top.
            Bs_Pesquisa.MoveFirst()

            _Filtro = String.Empty
            _SqlStr = String.Empty
            dalroLor.frm_Principal.st_Status.Text = "Pronto."
        Catch Except As Exception
            Trata_Erros(Except.Message + vbNewLine +
                        "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

End Class
