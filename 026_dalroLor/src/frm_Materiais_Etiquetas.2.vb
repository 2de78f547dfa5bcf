' Builds the material label list for the current user from the form's filter fields and shows it
' in the grid. Localizar first deletes the user's rows from TMP_MATERIAIS_ETIQUETAS. It then
' builds SQL filter text from the boxes and combos, passing code lists through ListaCodigos, and
' inserts matching rows from a view picked by the promotion, price-table and lot settings. Finally
' it reloads the grid through Carrega_Grid. The methods share CnBanco, Codigo_Usuario, the
' MateriaisPesquisados list and the main form's status bar. Smaller helpers set the button images,
' mark the form read-only from stored permissions and open a separate log connection.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Reflection
Imports System.Text
Imports CrystalDecisions.[Shared]
Imports CrystalDecisions.CrystalReports.Engine
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Materiais_Etiquetas
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Reads this user's permission row for this form and appends a read-only marker to the title
   ''' when that row allows no insert, delete or change; the Byte result is never assigned, so
   ''' callers get 0.
   ''' </summary>
   Private Function Get_Permissao_User_OLD() As Byte
      Try
         frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
         Application.DoEvents()
         With TbPermissoes
            ' The recordset uses the shared connection with a client-side cursor before
            ' Abrir_RecordSet opens it.
            .ActiveConnection = CnBanco
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
         End With
         ' The form name is quoted as text and Codigo_Usuario is placed unquoted as a number.
         Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
         Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SQL)
         SQL = String.Empty
         ' Only the current row is read; if any one of the three flags is True the title is left
         ' unchanged.
         If ((TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False)) Then
            Me.Text &= " - SOMENTE LEITURA"
         End If
      Catch ex As Exception
         Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
      End Try
   End Function
   ''' <summary>
   ''' Copies images from the main form's shared list onto the menu bar and buttons by fixed index.
   ''' </summary>
   Private Sub Carrega_Imagens()
      Try
         bar_Menu.ImageList = frm_Principal.img_Menus
         Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
         Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
         Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
         Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
         Me.btn_Executar.Image = frm_Principal.img_Menus.Images(4)
         ' An index past the end of img_Menus throws, the Catch reports it, and the buttons after
         ' that line keep their previous images.
         Me.btn_Todos.Image = frm_Principal.img_Menus.Images(58)
         Me.btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
         Me.btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
         Me.btn_Importar_Produto.Image = frm_Principal.img_Menus.Images(78)
         Me.btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
      Catch ex As Exception
         Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Turns the semicolon-separated codes in txt_Produto into an IN clause and refreshes
   ''' MateriaisPesquisados to match. Example: "12;7;12;" splits to 12, 7, 12 and an empty piece,
   ''' Distinct leaves 12, 7 and the empty piece, and ListaCodigos drops the empty entry, giving "
   ''' AND CD_MATERIAL IN(12,7)".
   ''' </summary>
   Private Function ObterFiltrosProdutosPesquisados() As String

      ' An empty box yields no filter and an empty list.
      If txt_Produto.Text = String.Empty Then
         MateriaisPesquisados.Clear()
         Return String.Empty
      End If

      ' The list is cleared here, so only the codes now in the box reach the filter.
      MateriaisPesquisados.Clear()
      ' Split keeps empty pieces such as a trailing ";"; ListaCodigos removes them later.
      txt_Produto.Text.Split(";"c).ToList().ForEach(Sub(x) MateriaisPesquisados.Add(x))

      Dim Filtros As String = " AND CD_MATERIAL IN("
      Dim Separador = ","

      Dim texto = String.Join(Separador, MateriaisPesquisados.Distinct().ToList().Select(Function(x) (x)).Select(Function(t) t))

      Return Filtros & ListaCodigos(texto) & ")"
   End Function

   ''' <summary>
   ''' Normalises a code list separated by ";" or "," into comma-separated integers, so the SQL
   ''' fragment holds only digits and an optional sign.
   ''' </summary>
   Private Shared Function ListaCodigos(ByVal texto As String) As String
      ' Long.Parse with NumberStyles.Integer accepts surrounding spaces and a leading sign, so "
      ' 12 ;-3" gives "12,-3". Text that is not an integer, or is outside the Long range, throws,
      ' and the caller's Catch reports it.
      Return String.Join(",", texto.Split(New Char() {";"c, ","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(c) Long.Parse(c, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)))
   End Function
   ''' <summary>
   ''' Rebuilds this user's label rows. sqlQueryFilial collects every filter for the INSERT
   ''' statements. whereQuery collects only the shared subset that is passed to Get_NFOutras.
   ''' joinTopQuery holds the stock and price-table joins.
   ''' </summary>
   Private Sub Localizar()
      Try
         frm_Principal.st_Status.Text = "Aguarde... Gerando Filtros."
         Application.DoEvents()
         Call Loading_Inicia(False)
         Limpar_TMP = False
         Dim sqlQueryFilial As StringBuilder = New StringBuilder()
         Dim whereQuery As StringBuilder = New StringBuilder()
         Dim joinTopQuery As StringBuilder = New StringBuilder()

         ' Coloquei o delete pq se você deletar apenas os registros que foram pesquisados naquela tmp por exemplo
         ' o sistema dar erro de chave primária.

         Dim deleteQuery = $"DELETE FROM TMP_MATERIAIS_ETIQUETAS WHERE CD_USUARIO = {Codigo_Usuario}"
         ' The delete runs before any filter is built, so the user's rows are gone even if a later
         ' step throws.
         CnBanco.Execute(deleteQuery)

         ' Starting both filters with a condition that is always present lets every later fragment
         ' begin with " AND".
         sqlQueryFilial.AppendLine("CD_MATERIAL > 0")
         whereQuery.AppendLine("CD_MATERIAL > 0")
         ' The range is added only when both the initial and the final codes are filled in.
         If Trim(txt_CodProduto_Inicial.Text) <> "" And Trim(txt_CodProduto_Final.Text) <> "" Then
            sqlQueryFilial.AppendLine($" AND (CD_MATERIAL BETWEEN {ListaCodigos(txt_CodProduto_Inicial.Text)} AND {ListaCodigos(txt_CodProduto_Final.Text)})")
            whereQuery.AppendLine($" AND (CD_MATERIAL BETWEEN {ListaCodigos(txt_CodProduto_Inicial.Text)} AND {ListaCodigos(txt_CodProduto_Final.Text)})")
         End If

         ' Each call clears and refills MateriaisPesquisados from the box, so calling it twice
         ' leaves the list the same.
         sqlQueryFilial.AppendLine(ObterFiltrosProdutosPesquisados())
         whereQuery.AppendLine(ObterFiltrosProdutosPesquisados())

         If Trim(txt_SubGrupo.Text) <> "" Then
            sqlQueryFilial.AppendLine(" AND (CD_SUBGRUPO IN (" & ListaCodigos(txt_SubGrupo.Text) & "))")
            whereQuery.AppendLine(" AND (CD_SUBGRUPO IN (" & ListaCodigos(txt_SubGrupo.Text) & "))")
         End If
         ' Group and classification are appended as raw text, but only once IsNumeric accepts it.
         If IsNumeric(txt_Grupo.Text) Then
            sqlQueryFilial.AppendLine(" AND (CD_GRUPO = " & txt_Grupo.Text & ")")
            whereQuery.AppendLine(" AND (CD_GRUPO = " & txt_Grupo.Text & ")")
         End If
         If Trim(txt_Marca.Text) <> "" Then
            sqlQueryFilial.AppendLine(" AND (CD_MARCA IN (" & ListaCodigos(txt_Marca.Text) & "))")
            whereQuery.AppendLine(" AND (CD_MARCA IN (" & ListaCodigos(txt_Marca.Text) & "))")
         End If
         If IsNumeric(txt_Classificacao.Text) Then
            sqlQueryFilial.AppendLine(" AND (CD_CLASSIFICACAO = " & txt_Classificacao.Text & ")")
            whereQuery.AppendLine(" AND (CD_CLASSIFICACAO = " & txt_Classificacao.Text & ")")
         End If
         If Trim(txt_CodBarras.Text) <> "" Then
            ' Bar codes match anywhere in the value. Identification and stock location below match
            ' only as a prefix. Quotes are doubled so the text stays inside the SQL literal.
            sqlQueryFilial.AppendLine(" AND (CD_CODBARRA Like '%" & txt_CodBarras.Text.Replace("'", "''") & "%')")
            whereQuery.AppendLine(" AND (CD_CODBARRA Like '%" & txt_CodBarras.Text.Replace("'", "''") & "%')")
         End If
         If Trim(txt_CodIdentificacao.Text) <> "" Then
            ' From here, several filters go only into sqlQueryFilial and do not reach
            ' Get_NFOutras.
            sqlQueryFilial.AppendLine(" AND (CD_IDENTIFICACAO Like '" & txt_CodIdentificacao.Text.Replace("'", "''") & "%')")
         End If
         If Trim(txt_Localizacao_Estoque.Text) <> "" Then
            sqlQueryFilial.AppendLine(" AND (DS_LOCALIZACAO_ESTOQUE Like '" & txt_Localizacao_Estoque.Text.Replace("'", "''") & "%')")
         End If
         If Trim(txt_Localizacao_Estoque_Cadastro.Text) <> "" Then
            sqlQueryFilial.AppendLine(" AND (CD_LOCALIZACAO_ESTOQUE_CADASTRO IN (" & ListaCodigos(txt_Localizacao_Estoque_Cadastro.Text) & "))")
         End If
         If Trim(txt_Tabela_Preco.Text) <> "" Then
            sqlQueryFilial.AppendLine(" AND (CD_TABELA_PRECO IN  ( " & ListaCodigos(txt_Tabela_Preco.Text) & " ) )")
         End If
         If cmb_Somente_Produtos_Alteracao_VlVenda.SelectedIndex = 1 Then
            sqlQueryFilial.AppendLine(FiltroProdutosComAlteracaoDePreco())
            whereQuery.AppendLine(FiltroProdutosComAlteracaoDePreco())
         End If


         ' With index 0, the join keeps only materials with positive available stock at the
         ' current branch. The price check below also applies only in this case.
         If cmb_ImprimirEtiquetasEstoqueZerado.SelectedIndex = 0 Then
            joinTopQuery.AppendLine(
               $"INNER JOIN (SELECT CD_MATERIAL AS KARDEX_CD_MATERIAL, CD_FILIAL AS KARDEX_CD_FILIAL, NR_ESTOQUE_DISPONIVEL AS KARDEX_NR_ESTOQUE_DISPONIVEL FROM SEL_CONSULTA_ESTOQUE_KARDEX WHERE NR_ESTOQUE_DISPONIVEL > 0) AS KARDEX ON CD_MATERIAL = KARDEX.KARDEX_CD_MATERIAL AND KARDEX.KARDEX_CD_FILIAL = {Codigo_Filial}")

            ' With a price table given, its items are joined, limited to the listed tables, and
            ' must have a positive unit price. Without one, the material's own VL_VENDA must be
            ' positive.
            If Not String.IsNullOrEmpty(Trim(txt_Tabela_Preco.Text)) Then
               joinTopQuery.AppendLine(
               $"INNER JOIN (SELECT CD_MATERIAL AS TABELA_PRECO_CD_MATERIAL, CD_TABELA_PRECO AS TABELA_PRECO_CD_TABELA_PRECO, VL_UNITARIO AS TABELA_PRECO_VL_UNITARIO FROM TBL_TABELA_PRECOS_ITENS) AS TABELA_PRECO ON CD_MATERIAL = TABELA_PRECO.TABELA_PRECO_CD_MATERIAL AND TABELA_PRECO.TABELA_PRECO_CD_TABELA_PRECO IN ({ListaCodigos(txt_Tabela_Preco.Text)})")

               sqlQueryFilial.AppendLine($" AND (TABELA_PRECO.TABELA_PRECO_VL_UNITARIO > 0)")
            Else
               sqlQueryFilial.AppendLine($" AND (VL_VENDA > 0)")
            End If
         End If

         If Trim(txt_NrCod_Inteligente.Text) <> "" Then
            sqlQueryFilial.AppendLine(" AND (CD_INTELIGENTE = '" & txt_NrCod_Inteligente.Text.Replace("'", "''") & "')")
         End If

         ' The change-date range applies only when the search is not limited to price-changed
         ' products, and only when both the start and the end dates parse.
         If cmb_Somente_Produtos_Alteracao_VlVenda.SelectedIndex = 0 Then
            If IsDate(txt_DtAlteracao_Inicio.Text) And IsDate(txt_DtAlteracao_Fim.Text) Then
               ' Both sides are compared as yyyy-MM-dd text, where text order matches date order.
               ' The time is cut from the stored value, so a row updated late on the end day still
               ' matches.
               sqlQueryFilial.AppendLine(" AND (CONVERT(VARCHAR, DT_ATUALIZACAO_PESQUISA, 23) BETWEEN CONVERT(VARCHAR, '" & Format(CDate(txt_DtAlteracao_Inicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(VARCHAR, '" & Format(CDate(txt_DtAlteracao_Fim.Text), "yyyy-MM-dd") & "', 102))")
            End If
         End If

         If cmb_Buscar_Produtos_Promocao.SelectedIndex = 0 Then
            If Trim(txt_Lote.Text) <> "" Then
               sqlQueryFilial.AppendLine(" AND (CD_LOTE IN (" & ListaCodigos(txt_Lote.Text) & ")) ")
               whereQuery.AppendLine(" AND (CD_LOTE IN (" & ListaCodigos(txt_Lote.Text) & ")) ")
            End If
         ElseIf cmb_Buscar_Produtos_Promocao.SelectedIndex = 1 Then
            If Trim(txt_Promocao.Text) <> "" Then
               sqlQueryFilial.AppendLine(" AND (CD_NOME_PROMOCAO IN (" & ListaCodigos(txt_Promocao.Text) & "))")
               whereQuery.AppendLine(" AND (CD_NOME_PROMOCAO IN (" & ListaCodigos(txt_Promocao.Text) & "))")
            End If
            If IsDate(txt_DtInicio.Text) And IsDate(txt_DtFim.Text) Then
               ' The promotion start-date range compares against midnight of each typed date.
               sqlQueryFilial.AppendLine(" AND (DT_INICIO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFim.Text), "yyyy-MM-dd") & "', 102))")
            End If
         End If

         sqlQueryFilial.AppendLine(Get_Filtro_Material_Filial(Me))
         whereQuery.AppendLine(Get_Filtro_Material_Filial(Me))

         ' The body runs once for each unit typed in txt_NrEtiquetas. Zero or less runs nothing,
         ' and non-numeric text makes CInt throw into the Catch.
         For i = 1 To CInt(txt_NrEtiquetas.Text)
            Call Get_NFEntrada()
            Call Get_NFOutras(whereQuery)
            Call Get_NFVenda()
            Call Get_Pedidos()
            ' Rows are inserted only when none of the four document boxes filled by the calls
            ' above holds a value.
            If (txt_NFVenda.Text = "" And txt_NFEntrada.Text = "" And txt_NFOutras.Text = "" And txt_Pedido.Text = "") Then
               'Primeiramente pesquisar se da linha daquele produto que está sendo passada está em promoção
               'Se estiver, inserir primeiro o produto com preço em promoção na tmp
               If cmb_Buscar_Produtos_Promocao.SelectedIndex = 1 Then
                  ' Promotion search inserts VL_PROMOCIONAL as the sale value, either for every
                  ' matching promotion row or only for the latest ones.
                  If cmb_Apenas_UltimaPromocao.SelectedIndex = 0 Then
                     frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produtos em Promoção"
                     CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ETIQUETAS ( CD_MATERIAL,     CD_USUARIO,         NR_INDICE, CD_IDENTIFICACAO, CD_INTELIGENTE, CD_CODBARRA, CD_UNIDADE, DS_UNIDADE,     DS_MATERIAL, DS_LOCALIZACAO_ESTOQUE, DS_GRUPO, DS_SUBGRUPO, DS_LOCALIZACAO_ESTOQUE_CADASTRO, VL_VENDA,           NR_QUANTIDADE)" & "SELECT                                    CD_MATERIAL, " & Codigo_Usuario & ", NR_INDICE, CD_IDENTIFICACAO, CD_INTELIGENTE, CD_CODBARRA, CD_UNIDADE, DS_ABREVIATURA, DS_MATERIAL, DS_LOCALIZACAO_ESTOQUE, DS_GRUPO, DS_SUBGRUPO, DS_LOCALIZACAO_ESTOQUE_CADASTRO, VL_PROMOCIONAL, " & Replace(txt_NrEtiquetas.Text, ",", ".") & " " & "FROM DBO.SEL_MATERIAIS_PROMOCAO" & " " & joinTopQuery.ToString() & " WHERE (" & sqlQueryFilial.ToString() & ")")
                  Else
                     frm_Principal.st_Status.Text = "Aguarde... Pesquisando Últimos Produtos em Promoção"
                     ' The correlated subquery keeps, for each material, the rows whose
                     ' DT_CADASTRO equals that material's newest DT_CADASTRO. Two promotions
                     ' sharing that newest date are both kept.
                     CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ETIQUETAS (CD_MATERIAL,     CD_USUARIO,         NR_INDICE, CD_IDENTIFICACAO, CD_INTELIGENTE, CD_CODBARRA, CD_UNIDADE, DS_UNIDADE,     DS_MATERIAL, DS_LOCALIZACAO_ESTOQUE, DS_GRUPO, DS_SUBGRUPO, DS_LOCALIZACAO_ESTOQUE_CADASTRO, VL_VENDA,           NR_QUANTIDADE)" & "SELECT                                   CD_MATERIAL, " & Codigo_Usuario & ", NR_INDICE, CD_IDENTIFICACAO, CD_INTELIGENTE, CD_CODBARRA, CD_UNIDADE, DS_ABREVIATURA, DS_MATERIAL, DS_LOCALIZACAO_ESTOQUE, DS_GRUPO, DS_SUBGRUPO, DS_LOCALIZACAO_ESTOQUE_CADASTRO, VL_PROMOCIONAL, " & Replace(txt_NrEtiquetas.Text, ",", ".") & " " & "FROM DBO.SEL_MATERIAIS_PROMOCAO AS [DATA]" & " " & joinTopQuery.ToString() & " WHERE DT_CADASTRO = (SELECT MAX(DT_CADASTRO) FROM DBO.SEL_MATERIAIS_PROMOCAO WHERE CD_MATERIAL = [DATA].CD_MATERIAL) AND (" & sqlQueryFilial.ToString() & ")")
                  End If
               Else
                  'if com lote
                  If IsNumeric(txt_Tabela_Preco.Text.Replace(";", String.Empty)) = False Then
                     ' Reached when the price-table box, with semicolons removed, is not numeric,
                     ' for example when it is empty.
                     frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Dados."
                     Application.DoEvents()
                     ' A numeric lot list (for example "12;13" read as "1213") switches the source
                     ' to the lot view, which also fills CD_LOTE and DS_LOTE.
                     If IsNumeric(txt_Lote.Text.Replace(";", String.Empty)) = False Then
                        ' DS_ABREVIATURA fills DS_UNIDADE. The label count becomes NR_QUANTIDADE
                        ' with any comma turned into a dot so SQL reads it as a number.
                        CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ETIQUETAS ( CD_MATERIAL,     CD_USUARIO,         NR_INDICE, CD_IDENTIFICACAO, CD_INTELIGENTE, CD_CODBARRA,  CD_UNIDADE, DS_UNIDADE,     DS_MATERIAL, DS_LOCALIZACAO_ESTOQUE, DS_GRUPO, DS_SUBGRUPO, DS_LOCALIZACAO_ESTOQUE_CADASTRO, VL_VENDA,     NR_QUANTIDADE)" & "SELECT                                    CD_MATERIAL, " & Codigo_Usuario & ", NR_INDICE, CD_IDENTIFICACAO, CD_INTELIGENTE, CD_CODBARRA,  CD_UNIDADE, DS_ABREVIATURA, DS_MATERIAL, DS_LOCALIZACAO_ESTOQUE, DS_GRUPO, DS_SUBGRUPO, DS_LOCALIZACAO_ESTOQUE_CADASTRO, VL_VENDA, " & Replace(txt_NrEtiquetas.Text, ",", ".") & " " & "FROM DBO.SEL_MATERIAIS" & " " & joinTopQuery.ToString() & " WHERE (" & sqlQueryFilial.ToString() & ")")
                     Else
                        CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ETIQUETAS ( CD_MATERIAL,     CD_USUARIO,         NR_INDICE, CD_IDENTIFICACAO, CD_INTELIGENTE, CD_CODBARRA, CD_LOTE, DS_LOTE, CD_UNIDADE, DS_UNIDADE,     DS_MATERIAL, DS_LOCALIZACAO_ESTOQUE, DS_GRUPO, DS_SUBGRUPO, DS_LOCALIZACAO_ESTOQUE_CADASTRO, VL_VENDA,     NR_QUANTIDADE)" & "SELECT                                    CD_MATERIAL, " & Codigo_Usuario & ", NR_INDICE, CD_IDENTIFICACAO, CD_INTELIGENTE, CD_CODBARRA, CD_LOTE, DS_LOTE, CD_UNIDADE, DS_ABREVIATURA, DS_MATERIAL, DS_LOCALIZACAO_ESTOQUE, DS_GRUPO, DS_SUBGRUPO, DS_LOCALIZACAO_ESTOQUE_CADASTRO, VL_VENDA, " & Replace(txt_NrEtiquetas.Text, ",", ".") & " " & "FROM DBO.SRE_MATERIAIS_ETIQUETAS_LOTES" & " " & joinTopQuery.ToString() & " WHERE (" & sqlQueryFilial.ToString() & ")")
                     End If
                  Else
                     frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Dados."
                     Application.DoEvents()

                     ' Reached when the price-table text without semicolons is numeric, for
                     ' example "3;5" read as "35". The table's net unit price is stored as
                     ' VL_VENDA.
                     CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ETIQUETAS (CD_MATERIAL,     CD_USUARIO,         NR_INDICE, CD_IDENTIFICACAO, CD_INTELIGENTE, CD_CODBARRA, CD_UNIDADE, DS_UNIDADE,     DS_MATERIAL, DS_LOCALIZACAO_ESTOQUE, DS_GRUPO, DS_SUBGRUPO, DS_LOCALIZACAO_ESTOQUE_CADASTRO, VL_VENDA,                            NR_QUANTIDADE)" &
                                    "SELECT                                   CD_MATERIAL, " & Codigo_Usuario & ", NR_INDICE, CD_IDENTIFICACAO, CD_INTELIGENTE, CD_CODBARRA, CD_UNIDADE, DS_ABREVIATURA, DS_MATERIAL, DS_LOCALIZACAO_ESTOQUE, DS_GRUPO, DS_SUBGRUPO, DS_LOCALIZACAO_ESTOQUE_CADASTRO, VL_UNITARIO_LIQUIDO AS VL_VENDA, " & Replace(txt_NrEtiquetas.Text, ",", ".") & " " &
                                    "FROM DBO.SEL_TABELA_PRECOS_ITENS" & " " & joinTopQuery.ToString() & " WHERE (" & sqlQueryFilial.ToString() & ")")

                  End If
               End If
            End If
         Next i

         ' Null bar codes become empty text for this user's rows only.
         CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ETIQUETAS SET CD_CODBARRA = '' WHERE CD_CODBARRA IS NULL AND CD_USUARIO = " & Codigo_Usuario)
         Call Loading_Fim(False)
         ' The label count returns to 1 for the next search.
         txt_NrEtiquetas.Text = 1

         ' The grid is reloaded only after every insert has run.
         Call Carrega_Grid()
         If Me.ActiveControl IsNot Nothing Then
            txt_DescCampo = Me.ActiveControl.Text
         End If
         frm_Principal.st_Status.Text = "Pronto."
      Catch ex As Exception
         Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Opens a new connection to the log database and hands it to the caller, who must close it. If
   ''' opening fails, the error is reported and the function returns Nothing.
   ''' </summary>
   Private Function ObterConexaoLog() As ADODB.Connection
      Try
         ' CursorLocation 3 is ADO's client-side cursor. Both timeouts are 120 seconds.
         Dim Conexao As New ADODB.Connection With {.ConnectionTimeout = 120, .CommandTimeout = 120, .CursorLocation = 3}
         Conexao.ConnectionString = ConexaoBd.CnBanco_Log.ConnectionString
         Conexao.Open()
         Return Conexao

      Catch ex As Exception
         Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
      End Try

   End Function

End Class
