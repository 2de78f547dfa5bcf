' Searches materials for a multiple purchase quotation and shows them in a grid, keeping the
' results in a per-user temporary table. Localizar deletes the current user's rows from
' TMP_COMPRAS_COTACAO_MULTIPLA and builds a WHERE clause from the filter text boxes. It then
' copies grouped rows into that table from one of two views, chosen by whether requisition numbers
' were typed, and calls Carrega_Grid. Carrega_Grid reads those rows back into Ds_Pesquisa and
' binds them to dgv_Pesquisa, so the insert must run first. The code relies on the shared CnBanco
' connection and on Codigo_Usuario and Codigo_Filial; the status bar reports each step.
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.SqlClient
Imports System.String
Imports ADODB
Imports System.Net.Mail
Imports System.IO.Ports
Imports System.Math
Imports System.Reflection
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Microsoft.Web.WebView2.Core
Imports dalroLor.Bibliotecas
Imports Mivorio.Empresarial.Bibliotecas.Mensagem
Imports Mivorio.Empresarial.Repositorio
Imports Newtonsoft.Json

Partial Public Class frm_Compras_Cotacao_Multipla
    Inherits System.Windows.Forms.Form

    ' The file imports System.String, whose instance Trim would shadow Strings.Trim; this keeps Trim bound to Strings.Trim.
    Private Shared Function Trim(Texto As String) As String
        Return Strings.Trim(Texto)
    End Function

    ''' <summary>
    ''' Reads this form's permission row for the current user, looked up by form name and user code,
    ''' and appends a read-only suffix to the caption when the flags deny every change.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the blocking query runs; the same
            ' pattern appears before each slow step below.
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = CnBanco
                ' Uses ADO's client-side cursor library for the permission recordset.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                                "WHERE (DS_NOMEFORM = '" & Me.Name & "') " &
                                "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)
            Sql = Empty

            ' Only the current row is checked, and the caption changes only when X_INCLUIR,
            ' X_EXCLUIR and X_ALTERAR are all False; if any one is True, the title stays as it is.
            If TbPermissoes("X_INCLUIR").Value = False And
               TbPermissoes("X_EXCLUIR").Value = False And
               TbPermissoes("X_ALTERAR").Value = False Then

                Me.Text &= " - SOMENTE LEITURA"

            End If
        Catch ey As Exception
            ' Each method here sends failures to Trata_Erros with the message, the method name and
            ' the form name, so the user gets one report and nothing is thrown further.
            Trata_Erros(ey.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Gives the menu bar and buttons icons from the main form's shared image list by fixed index.
    ''' The indexes must match that list's order, and one bad index skips every assignment after it.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            With frm_Principal
                bar_Menu.ImageList = .img_Menus
                btn_Pesquisar.Image = .img_Menus.Images(3)
                btn_Ajuda.Image = .img_Menus.Images(7)
                btn_Informacao.Image = .img_Menus.Images(8)
                btn_Sair.Image = .img_Menus.Images(9)
                btn_Executar.Image = .img_Menus.Images(20)
                btn_Todos.Image = .img_Menus.Images(58)
                btn_Nenhum.Image = .img_Menus.Images(17)
                btn_Limpar.Image = .img_Menus.Images(23)
            End With
        Catch ey As Exception
            Trata_Erros(ey.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the current user's search results in the temporary table from the filter fields,
    ''' then shows them through Carrega_Grid.
    ''' </summary>
    Private Sub Localizar()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Deletes only this user's rows, so other users' results in the same table are left
            ' alone and this search starts empty.
            CnBanco.Execute("DELETE FROM DBO.TMP_COMPRAS_COTACAO_MULTIPLA WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Filros."
            Application.DoEvents()
            Dim Sql As String = ""
            ' With no numeric supplier code, only rows that have a supplier (CD_FORNECEDOR > 0)
            ' qualify.
            If Not IsNumeric(txt_Fornecedor.Text) Then
                Sql = "(CD_MATERIAL > 0) AND (X_SERVICO = 0) AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_FORNECEDOR > 0)"
            Else
                Sql = "(CD_MATERIAL > 0) AND (X_SERVICO = 0) AND (CD_FILIAL = " & Codigo_Filial & ")"
            End If

            ' When no supplier code and no requisition numbers are given, the search is further
            ' limited to materials listed in TBL_MATERIAIS_FORNECEDOR.
            If Not IsNumeric(txt_Fornecedor.Text) And Trim(txt_Solicitacao.Text) = "" Then
                Sql = Sql & " AND (CD_MATERIAL IN (SELECT CD_MATERIAL FROM DBO.TBL_MATERIAIS_FORNECEDOR))"
            End If
            ' The range applies only when the final code is filled; Val turns a blank or
            ' non-numeric start into 0, so a blank start and a final of 50 gives BETWEEN 0 AND 50.
            If Not Trim(txt_CodProduto_Final.Text) = "" Then
                Sql = Sql & " AND (CD_MATERIAL BETWEEN " & CLng(Val(txt_CodProduto_Inicial.Text)) & " AND " & CLng(Val(txt_CodProduto_Final.Text)) & ")"
            End If
            ' A semicolon-separated list becomes an IN list, and each piece passes through Val, so
            ' "10;abc;25" yields IN (10,0,25).
            If txt_Produto.Text.Contains(";") Then
                Sql = Sql & " AND (CD_MATERIAL IN (" & String.Join(",", txt_Produto.Text.Split(";"c).Select(Function(p) CLng(Val(p)).ToString())) & "))"
            ElseIf IsNumeric(txt_Produto.Text) Then
                Sql = Sql & " AND (CD_MATERIAL = " & txt_Produto.Text & ")"
            End If
            If IsNumeric(txt_SubGrupo.Text) Then
                Sql = Sql & " AND (CD_SUBGRUPO = " & txt_SubGrupo.Text & ")"
            End If
            If IsNumeric(txt_Grupo.Text) Then
                Sql = Sql & " AND (CD_GRUPO = " & txt_Grupo.Text & ")"
            End If
            If IsNumeric(txt_SubGrupo.Text) Then
                Sql = Sql & " AND (CD_SUBGRUPO = " & txt_SubGrupo.Text & ")"
            End If
            If IsNumeric(txt_Marca.Text) Then
                Sql = Sql & " AND (CD_MARCA = " & txt_Marca.Text & ")"
            End If
            If IsNumeric(txt_Classificacao.Text) Then
                Sql = Sql & " AND (CD_CLASSIFICACAO = " & txt_Classificacao.Text & ")"
            End If
            ' Partial match on the NCM text, with apostrophes doubled so they stay inside the SQL
            ' literal.
            If Not Trim(txt_NCM.Text) = "" Then
                Sql = Sql & " AND (CD_NCM Like '%" & Strings.Replace(txt_NCM.Text, "'", "''") & "%')"
            End If
            If Not Trim(txt_Nome_Produto.Text) = "" Then
                Sql = Sql & " AND (DS_MATERIAL Like '%" & Strings.Replace(txt_Nome_Produto.Text, "'", "''") & "%')"
            End If
            ' Requisition numbers become an OR chain inside one pair of parentheses, so "5;7"
            ' gives (CD_SOLICITACAO = 5 OR CD_SOLICITACAO = 7); each piece passes through Val like
            ' the product list.
            If Not Trim(txt_Solicitacao.Text) = "" Then
                Sql = Sql & " AND (CD_SOLICITACAO = " & String.Join(" OR CD_SOLICITACAO = ", txt_Solicitacao.Text.Split(";"c).Select(Function(s) CLng(Val(s)).ToString())) & ")"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Notas de Solicitações de Compra."
            Application.DoEvents()
            ' With no requisition numbers, rows come from SEL_COMPRAS_COTACAO_MULTIPLA; otherwise
            ' from the requisition view, which also fills CD_SOLICITACAO. In both cases
            ' DS_ABREVIATURA lands in DS_UNIDADE by column position, and GROUP BY over every
            ' selected column drops duplicate rows.
            If Trim(txt_Solicitacao.Text) = "" Then
                CnBanco.Execute("INSERT INTO DBO.TMP_COMPRAS_COTACAO_MULTIPLA " &
                                "(CD_MATERIAL, " &
                                "    CD_USUARIO, " &
                                "        DS_MATERIAL, " &
                                "CD_FORNECEDOR, " &
                                "DS_FORNECEDOR, " &
                                "DS_UNIDADE, " &
                                "    NR_ESTOQUE_MINIMO, " &
                                "NR_ESTOQUE_MAXIMO, " &
                                "NR_ESTOQUE_DISPONIVEL " &
                                ")" &
                                "SELECT                                        " &
                                "CD_MATERIAL, " & Codigo_Usuario & ", " &
                                "DS_MATERIAL, " &
                                "CD_FORNECEDOR, " &
                                "DS_FORNECEDOR, " &
                                "DS_ABREVIATURA, " &
                                "NR_ESTOQUE_MINIMO, " &
                                "NR_ESTOQUE_MAXIMO, " &
                                "NR_ESTOQUE_DISPONIVEL " &
                                "FROM DBO.SEL_COMPRAS_COTACAO_MULTIPLA " &
                                "WHERE (" & Sql & ") " &
                                "GROUP BY " &
                                "CD_MATERIAL, " &
                                "DS_MATERIAL, " &
                                "CD_FORNECEDOR, " &
                                "DS_FORNECEDOR, " &
                                "DS_ABREVIATURA, " &
                                "NR_ESTOQUE_MINIMO, " &
                                "NR_ESTOQUE_MAXIMO, " &
                                "NR_ESTOQUE_DISPONIVEL ")
            Else
                CnBanco.Execute("INSERT INTO DBO.TMP_COMPRAS_COTACAO_MULTIPLA " &
                                "(CD_MATERIAL, " &
                                "    CD_USUARIO, " &
                                "        DS_MATERIAL, " &
                                "CD_FORNECEDOR, " &
                                "DS_FORNECEDOR, " &
                                "DS_UNIDADE, " &
                                "    NR_ESTOQUE_MINIMO, " &
                                "NR_ESTOQUE_MAXIMO, " &
                                "NR_ESTOQUE_DISPONIVEL, " &
                                "CD_SOLICITACAO)" &
                                "SELECT                                        " &
                                "CD_MATERIAL, " & Codigo_Usuario & ", " &
                                "DS_MATERIAL, " &
                                "CD_FORNECEDOR, " &
                                "DS_FORNECEDOR, " &
                                "DS_ABREVIATURA, " &
                                "NR_ESTOQUE_MINIMO, " &
                                "NR_ESTOQUE_MAXIMO, " &
                                "NR_ESTOQUE_DISPONIVEL, " &
                                "CD_SOLICITACAO " &
                                "FROM DBO.SEL_COMPRAS_SOLICITACAO_PESQUISA_COTACAO_MULTIPLA " &
                                "WHERE (" & Sql & ") " &
                                "GROUP BY " &
                                "CD_MATERIAL, " &
                                "DS_MATERIAL, " &
                                "CD_FORNECEDOR, " &
                                "DS_FORNECEDOR, " &
                                "DS_ABREVIATURA, " &
                                "NR_ESTOQUE_MINIMO, " &
                                "NR_ESTOQUE_MAXIMO, " &
                                "NR_ESTOQUE_DISPONIVEL, " &
                                "CD_SOLICITACAO")
            End If
            ' Reads back what was just inserted, so it must come after the insert.
            Carrega_Grid()

            ' Stores the text of the focused control in txt_DescCampo, when a control has focus.
            If Not Me.ActiveControl Is Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ey As Exception
            Trata_Erros(ey.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads this user's temporary rows into Ds_Pesquisa and binds them to dgv_Pesquisa. Supplier
    ''' and requisition columns are left out of the SELECT and GROUP BY, so a material found under
    ''' several suppliers or requisitions shows as one row when its other columns match.
    ''' </summary>
    Public Sub Carrega_Grid()
        Try
            Dim Sql = ""
            Dim SqlAux = ""
            Sql = "(CD_MATERIAL > 0) AND (CD_USUARIO = " & Codigo_Usuario & ")"

            SqlAux = "SELECT " &
                        "CD_MATERIAL, " &
                        "CD_USUARIO, " &
                        "DS_MATERIAL, " &
                        "DS_UNIDADE, " &
                        "NR_QUANTIDADE, " &
                        "NR_ESTOQUE_MINIMO, " &
                        "NR_ESTOQUE_MAXIMO, " &
                        "NR_ESTOQUE_DISPONIVEL, " &
                        "X_ATUALIZAR " &
                        "FROM DBO.TMP_COMPRAS_COTACAO_MULTIPLA " &
                        "WHERE (" & Sql & ") " &
                        "GROUP BY " &
                        "CD_MATERIAL, " &
                        "CD_USUARIO, " &
                        "DS_MATERIAL, " &
                        "DS_UNIDADE, " &
                        "NR_QUANTIDADE, " &
                        "NR_ESTOQUE_MINIMO, " &
                        "NR_ESTOQUE_MAXIMO, " &
                        "NR_ESTOQUE_DISPONIVEL, " &
                        "X_ATUALIZAR"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' Loading_Inicia and Loading_Fim bracket the fill; if an exception is raised in
            ' between, the Catch runs and Loading_Fim is skipped.
            Loading_Inicia(False)

            ' Both datasets are cleared so rows from an earlier search and its supplier list don't
            ' remain after the refill.
            Ds_Pesquisa.Clear()
            Ds_Pesquisa_Fornecedor.Clear()

            ' A new OleDb adapter is built on each call from the ADO connection's connection
            ' string, and Fill creates or refills the table under the name used by the binding
            ' below.
            Dt_Adapter = New OleDb.OleDbDataAdapter(SqlAux, CnBanco.ConnectionString)
            Dt_Adapter.Fill(Ds_Pesquisa, "TMP_COMPRAS_COTACAO_MULTIPLA")

            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TMP_COMPRAS_COTACAO_MULTIPLA").TableName

            dgv_Pesquisa.DataSource = Bs_Pesquisa

            ' With no rows, the user is told to check the criteria. Otherwise the first material's
            ' suppliers are loaded, but only when no numeric supplier code was typed, matching the
            ' supplier condition in Localizar.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & vbCr &
                       "Verifique seus Critérios de Pesquisa.", vbInformation, My.Application.Info.Title)
            Else
                If Not IsNumeric(txt_Fornecedor.Text) Then Carrega_Grid_Fornecedor(dgv_Pesquisa.Rows(0).Cells("CD_MATERIAL").Value)
                dgv_Pesquisa.Focus()
            End If

            Loading_Fim(False)
            ' Positions the binding source on the first row, which matches the material whose
            ' suppliers were loaded above.
            Bs_Pesquisa.MoveFirst()

            Sql = String.Empty
            SqlAux = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ey As Exception
            Trata_Erros(ey.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
