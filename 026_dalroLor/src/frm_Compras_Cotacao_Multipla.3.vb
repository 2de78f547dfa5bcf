' Keeps a per-user staging table, TMP_COMPRAS_COTACAO_MULTIPLA, in step with a product grid and a
' supplier grid, then turns the rows flagged in both into quotation headers and items.
' Atualiza_Fornecedor writes the supplier check boxes back to the staging table, and
' Carrega_Grid_Fornecedor runs it before reloading the supplier list for a material.
' Atualiza_Produtos writes each product's flag and quantity and then hands off to Gera_Cotacao.
' Gera_Cotacao inserts into TBL_COMPRAS_COTACAO and TBL_COMPRAS_COTACAO_ITENS, marks the source
' solicitation items and can mail each new quotation. Mailing reads the SMTP fields that
' Get_Configuracao_Email fills, and every method reports errors through Trata_Erros instead of
' rethrowing.
Partial Public Class frm_Compras_Cotacao_Multipla
    Inherits System.Windows.Forms.Form

#Region "Carregar Grid"
    ''' <summary>
    ''' Cod_Material defaults to Nothing, which for a Long is 0. Omitting it therefore falls through
    ''' to the material of the current product row.
    ''' </summary>
    Public Sub Carrega_Grid_Fornecedor(Optional Cod_Material As Long = Nothing)
        Try
            ' Saves the check boxes of the supplier list that is about to be replaced, so ticks
            ' made for the previous material reach the staging table before the grid is refilled.
            Atualiza_Fornecedor()

            'Declara as Variaveis
            Dim Ds_Pesquisa As String = ""
            Dim Dt_Pesquisa As String = ""

            ' With no current row in dgv_Pesquisa this throws and ends in the Catch handler,
            ' leaving the supplier grid as it was.
            If Cod_Material <= 0 Then Cod_Material = dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value

            ' The filter restricts the rows to the logged-in user and to one material. Rows with
            ' CD_MATERIAL of 0 or less never appear.
            Ds_Pesquisa = "(CD_MATERIAL > 0) AND (CD_USUARIO = " & Variaveis.Codigo_Usuario & ") AND (CD_MATERIAL = " & Cod_Material & ")"

            ' Grouping on all four selected columns collapses duplicate staging rows for the same
            ' material and supplier into one grid line.
            Dt_Pesquisa = "SELECT CD_MATERIAL, CD_FORNECEDOR, DS_FORNECEDOR, X_GERAR_FORNECEDOR " &
                           "FROM DBO.TMP_COMPRAS_COTACAO_MULTIPLA " &
                           "WHERE (" & Ds_Pesquisa & ") " &
                           "GROUP BY CD_MATERIAL, CD_FORNECEDOR, DS_FORNECEDOR, X_GERAR_FORNECEDOR"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' The dataset is cleared before filling because Fill appends rows, and stale suppliers
            ' of the previous material would otherwise stay in the grid.
            Me.Ds_Pesquisa_Fornecedor.Clear()
            ' A new adapter is created on every load and kept in Dt_Adapter_Fornecedor, which
            ' Atualiza_Fornecedor later hands to a command builder.
            Dt_Adapter_Fornecedor = New OleDb.OleDbDataAdapter(Dt_Pesquisa, ConexaoBd.CnBanco.ConnectionString)
            Dt_Adapter_Fornecedor.Fill(Ds_Pesquisa_Fornecedor, "TMP_COMPRAS_COTACAO_MULTIPLA")
            Bs_Pesquisa_Fornecedor.DataSource = Ds_Pesquisa_Fornecedor
            Bs_Pesquisa_Fornecedor.DataMember = Ds_Pesquisa_Fornecedor.Tables("TMP_COMPRAS_COTACAO_MULTIPLA").TableName
            dgv_Pesquisa_Fornecedor.DataSource = Bs_Pesquisa_Fornecedor
            ' Puts the binding position on the first supplier so the grid opens at the top of the
            ' new list.
            Bs_Pesquisa_Fornecedor.MoveFirst()

            'Limpa as Variaveis
            Ds_Pesquisa = String.Empty
            Dt_Pesquisa = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the X_ATUALIZAR tick and the quantity of every product row into the staging table,
    ''' then starts quotation generation from those stored values.
    ''' </summary>
    Private Sub Atualiza_Produtos()
        Try
            Dim RowCount As Integer

            ' An empty product grid means there is nothing to flag, so Gera_Cotacao is not reached
            ' either.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            ' EndEdit commits a check box or quantity still being edited into the bound row, so
            ' the Value reads in the loop see the user's last change.
            If dgv_Pesquisa.IsCurrentCellDirty Or Ds_Pesquisa.HasChanges Then
                dgv_Pesquisa.EndEdit()
                Dim cmdbuilder As New OleDb.OleDbCommandBuilder(Dt_Adapter)
                Ds_Pesquisa.Tables(0).GetChanges()
            End If

            ' The binding source is moved in step with the row index, keeping its current position
            ' on the row being written.
            Bs_Pesquisa.MoveFirst()
            For RowCount = 0 To dgv_Pesquisa.RowCount - 1
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados Produtos."
                Application.DoEvents()

                'Marca o Produto Clicado no Grid
                dgv_Pesquisa.Rows(RowCount).Selected = True

                ' Only ticked rows carry their quantity to the table. Unticked rows just get
                ' X_ATUALIZAR cleared and keep whatever quantity was stored.
                If dgv_Pesquisa.Rows(RowCount).Cells("X_ATUALIZAR").Value = True Then

                    ' The quantity goes through CDbl and then has commas replaced with dots to
                    ' form a SQL numeric literal. Under a comma-decimal culture, 2,5 becomes the
                    ' text "2,5" and then 2.5 in the statement.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_COMPRAS_COTACAO_MULTIPLA SET " &
                                              "X_ATUALIZAR = 1, " &
                                              "NR_QUANTIDADE = " & Replace(CDbl(dgv_Pesquisa.Rows(RowCount).Cells("NR_QUANTIDADE").Value), ",", ".") &
                                              " WHERE CD_MATERIAL = " & dgv_Pesquisa.Rows(RowCount).Cells("CD_MATERIAL").Value &
                                              " AND CD_USUARIO  = " & Variaveis.Codigo_Usuario)
                Else
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_COMPRAS_COTACAO_MULTIPLA SET " &
                                              "X_ATUALIZAR = 0 " &
                                              "WHERE CD_MATERIAL = " & dgv_Pesquisa.Rows(RowCount).Cells("CD_MATERIAL").Value &
                                              " AND CD_USUARIO  = " & Variaveis.Codigo_Usuario)

                End If

                dgv_Pesquisa.Rows(RowCount).Selected = False

                Bs_Pesquisa.MoveNext()

            Next

            ' Generation runs only after every row has been written, because Gera_Cotacao selects
            ' from the table by these flags rather than from the grid.
            Gera_Cotacao()

            dgv_Pesquisa.Focus()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Writes each supplier line's X_GERAR_FORNECEDOR tick back to every staging row of the same
    ''' supplier, material and user.
    ''' </summary>
    Private Sub Atualiza_Fornecedor()
        Try
            Dim RowCount As Integer

            ' With no supplier lines, for example before any material was loaded, nothing is
            ' written.
            If dgv_Pesquisa_Fornecedor.RowCount <= 0 Then Exit Sub

            If dgv_Pesquisa_Fornecedor.IsCurrentCellDirty Or Ds_Pesquisa_Fornecedor.HasChanges Then
                dgv_Pesquisa_Fornecedor.EndEdit()
                Dim cmdbuilder As New OleDb.OleDbCommandBuilder(Dt_Adapter_Fornecedor)
                Ds_Pesquisa_Fornecedor.Tables(0).GetChanges()
            End If

            ' Unlike Atualiza_Produtos, this loop does not move a binding source. It reads the
            ' cells directly by row index.
            For RowCount = 0 To dgv_Pesquisa_Fornecedor.RowCount - 1
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados - Fornecedor."
                Application.DoEvents()

                ' Lines without a supplier code are skipped, because the UPDATE would otherwise be
                ' built with an empty value in its WHERE clause.
                If Not IsDBNull(dgv_Pesquisa_Fornecedor.Rows(RowCount).Cells("CD_FORNECEDOR").Value) Then
                    If dgv_Pesquisa_Fornecedor.Rows(RowCount).Cells("X_GERAR_FORNECEDOR").Value = True Then
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_COMPRAS_COTACAO_MULTIPLA SET " &
                                                  "X_GERAR_FORNECEDOR = 1 " &
                                                  "WHERE CD_FORNECEDOR = " & dgv_Pesquisa_Fornecedor.Rows(RowCount).Cells("CD_FORNECEDOR").Value &
                                                  " AND CD_MATERIAL = " & dgv_Pesquisa_Fornecedor.Rows(RowCount).Cells("CD_MATERIAL_FORNECEDOR").Value &
                                                  " AND CD_USUARIO  = " & Variaveis.Codigo_Usuario)
                    Else
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_COMPRAS_COTACAO_MULTIPLA SET " &
                                                  "X_GERAR_FORNECEDOR = 0 " &
                                                  "WHERE CD_FORNECEDOR = " & dgv_Pesquisa_Fornecedor.Rows(RowCount).Cells("CD_FORNECEDOR").Value &
                                                  " AND CD_MATERIAL = " & dgv_Pesquisa_Fornecedor.Rows(RowCount).Cells("CD_MATERIAL_FORNECEDOR").Value &
                                                  " AND CD_USUARIO  = " & Variaveis.Codigo_Usuario)

                    End If
                End If
            Next
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the rows flagged for both product and supplier, confirms with the user, writes headers
    ''' and items, and optionally mails the created quotations.
    ''' </summary>
    Private Sub Gera_Cotacao()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Produtos à Atualizar."
            Application.DoEvents()

            ' Define as variáveis
            Dim Rst_Dados As New ADODB.Recordset
            Dim Dt_Pesquisa As String = ""

            Dim Rst_Requisicao_Item As New ADODB.Recordset

            Rst_Requisicao_Item.ActiveConnection = ConexaoBd.CnBanco
            Rst_Requisicao_Item.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' Rst_Requisicao is a second name for the same recordset as Rst_Dados, so the With
            ' block configures Rst_Dados. The loop's MoveNext advances both, and Close closes
            ' both.
            Dim Rst_Requisicao As ADODB.Recordset = Rst_Dados
            With Rst_Requisicao
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' When no numeric supplier is typed, all columns are read and ordered by
                ' CD_FORNECEDOR so each supplier's rows arrive together for header grouping.
                If Not IsNumeric(txt_Fornecedor.Text) Then
                    Dt_Pesquisa = "SELECT * " &
                                   "FROM DBO.TMP_COMPRAS_COTACAO_MULTIPLA " &
                                   "WHERE X_GERAR_FORNECEDOR = 1 " &
                                   "AND X_ATUALIZAR = 1 AND CD_USUARIO = " & Variaveis.Codigo_Usuario & " " &
                                   "ORDER BY CD_FORNECEDOR"
                Else
                    ' When a supplier code is typed, rows are grouped by material data without the
                    ' supplier column, so materials listed under several suppliers come back once.
                    Dt_Pesquisa = "SELECT CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_ESTOQUE_DISPONIVEL, NR_ESTOQUE_MINIMO, NR_QUANTIDADE, CD_SOLICITACAO " &
                                   "FROM DBO.TMP_COMPRAS_COTACAO_MULTIPLA " &
                                   "WHERE X_GERAR_FORNECEDOR = 1 " &
                                   "AND X_ATUALIZAR = 1 AND CD_USUARIO = " & Variaveis.Codigo_Usuario & "  " &
                                   "GROUP BY CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_ESTOQUE_DISPONIVEL, NR_ESTOQUE_MINIMO, NR_QUANTIDADE, CD_SOLICITACAO"
                End If

            End With

            ' Abrir_RecordSet opens Rst_Dados with the query built above. The client-side cursor
            ' set earlier is what lets RecordCount be read next.
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Dados, Dt_Pesquisa)

            'Limpa as Variaveis
            Dt_Pesquisa = String.Empty

            ' Verifica a Lista de Produtos
            If Rst_Dados.RecordCount > 0 Then

                ' Declining closes the recordset and leaves before any header is written, so
                ' nothing reaches the quotation tables.
                If MsgBox("CONFIRMA GERAR COTAÇÃO DOS PRODUTOS SELECIONADOS?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Rst_Requisicao.Close()
                    Rst_Dados = Nothing
                    dgv_Pesquisa.Focus()
                    Exit Sub
                End If

                ' Cd_item numbers the items inside a header and restarts at 1 whenever a new
                ' header is inserted.
                Dim Cd_item As Long = 1
                ' Cd_Fornecedor_Aux holds the supplier of the last written header. Starting at 0
                ' makes the first record with a non-zero supplier insert a header.
                Dim Cd_Fornecedor_Aux As Long = 0

                'Gera Cotação - Cabeçalho
                Dim Codigo_Cotacao As String = ""
                ' An upper bound of 999 gives 1000 slots, one per header written in this run.
                Dim Cod_Cotacao(999) As String
                Dim Cont As Long = 0

                ' The server date and time is turned into one token with separators removed, and
                ' every header of this run stores it in DS_COTACAO_MULTIPLA. That token ties the
                ' headers of one run together.
                Dim Cd_COTACAO_MULTIPLA As String = Funcoes.Busca_DataHora_Servidor(4)
                Cd_COTACAO_MULTIPLA = Replace(Cd_COTACAO_MULTIPLA, "/", "")
                Cd_COTACAO_MULTIPLA = Replace(Cd_COTACAO_MULTIPLA, "-", "")
                Cd_COTACAO_MULTIPLA = Replace(Cd_COTACAO_MULTIPLA, ".", "")
                Cd_COTACAO_MULTIPLA = Replace(Cd_COTACAO_MULTIPLA, ":", "")
                Cd_COTACAO_MULTIPLA = Replace(Cd_COTACAO_MULTIPLA, " ", "")

                ' Each record yields one item row. A header is written before it when the branch
                ' below requires one.
                Do While Not Rst_Requisicao.EOF

                    If Not IsNumeric(txt_Fornecedor.Text) Then
                        ' Because records are ordered by supplier, a new header is needed only
                        ' when the supplier changes. For suppliers 10, 10, 20, that gives two
                        ' headers, with items 1 and 2 under the first and item 1 under the second.
                        If Cd_Fornecedor_Aux <> Rst_Dados.Fields("CD_FORNECEDOR").Value Then
                            frm_Principal.st_Status.Text = "Aguarde... Gerando Cotação - Cabeçalho."
                            Application.DoEvents()

                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_COTACAO (" &
                                                      "    CD_EMPRESA, " &
                                                      "    CD_FILIAL, " &
                                                      "    CD_FORNECEDOR, " &
                                                      "     " &
                                                      "    CD_STATUS, " &
                                                      "    CD_USUARIO, " &
                                                      "    CD_USUARIOAT, " &
                                                      "    DS_COMPRADOR, " &
                                                      "                      " &
                                                      "    DT_CADASTRO, " &
                                                      "    DT_ATUALIZACAO, " &
                                                      "    DS_OBS, " &
                                                      "                      " &
                                                      "    CD_MOEDA, " &
                                                      "    DT_EMISSAO, " &
                                                      "    DS_COTACAO_MULTIPLA)" &
                                                      "VALUES " &
                                                      "                            (" & Variaveis.Codigo_Empresa & ", " &
                                                      Variaveis.Codigo_Filial & ", " &
                                                      Rst_Dados.Fields("CD_FORNECEDOR").Value & ", " &
                                                      "1, " &
                                                      "       " & Variaveis.Codigo_Usuario & ", " &
                                                      Variaveis.Codigo_Usuario & ", " &
                                                      "'" & Replace(frm_Principal.st_Usuario.Text, "'", "''") & "', " &
                                                      "GETDATE(),  " &
                                                      " GETDATE(),    " &
                                                      " 'GERADO POR COTACAO MULTIPLA', " &
                                                      "1, " &
                                                      "       GETDATE(), " &
                                                      "'" & Cd_COTACAO_MULTIPLA & "')")

                            ' Emptying the code forces the identity lookup below to fetch the id
                            ' of the header just inserted, before any item refers to it.
                            Codigo_Cotacao = String.Empty
                            Cd_item = 1
                        End If
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Cotação - Cabeçalho."
                        Application.DoEvents()

                        ' In this branch a header with the typed supplier is inserted for every
                        ' record, with no change test. The lookup below therefore returns a new
                        ' code for each item.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_COTACAO (" &
                                                      "    CD_EMPRESA, " &
                                                      "    CD_FILIAL, " &
                                                      "    CD_FORNECEDOR, " &
                                                      "    CD_STATUS, " &
                                                      "    CD_USUARIO, " &
                                                      "    CD_USUARIOAT, " &
                                                      "    DS_COMPRADOR, " &
                                                      "                      " &
                                                      "    DT_CADASTRO, " &
                                                      "    DT_ATUALIZACAO, " &
                                                      "    DS_OBS, " &
                                                      "                      " &
                                                      "    CD_MOEDA, " &
                                                      "    DT_EMISSAO, " &
                                                      "    DS_COTACAO_MULTIPLA)" &
                                                      "VALUES " &
                                                      "                            (" & Variaveis.Codigo_Empresa & ", " &
                                                      Variaveis.Codigo_Filial & ", " &
                                                      CLng(txt_Fornecedor.Text) & ", " &
                                                      "1, " &
                                                      "       " & Variaveis.Codigo_Usuario & ", " &
                                                      Variaveis.Codigo_Usuario & ", " &
                                                      "'" & Replace(frm_Principal.st_Usuario.Text, "'", "''") & "', " &
                                                      "GETDATE(),  " &
                                                      " GETDATE(),    " &
                                                      " 'GERADO POR COTACAO MULTIPLA', " &
                                                      "1, " &
                                                      "       GETDATE(), " &
                                                      "'" & Cd_COTACAO_MULTIPLA & "')")

                        ' Same reset as in the other branch, so the next item goes under the
                        ' header just created.
                        Codigo_Cotacao = String.Empty
                        Cd_item = 1

                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código Cotação."
                    Application.DoEvents()

                    ' A code is fetched only right after a header insert. Later items of the same
                    ' supplier reuse it.
                    If String.IsNullOrEmpty(Codigo_Cotacao) Then
                        Codigo_Cotacao = Funcoes.Busca_Identity("TBL_COMPRAS_COTACAO")

                        ' Cont advances once per header, so each code is stored once. Unfilled
                        ' slots stay Nothing and are skipped by the IsNumeric test when mailing.
                        Cod_Cotacao(Cont) = Codigo_Cotacao

                        Cont = Cont + 1
                    End If

                    ' Records the supplier of the current header so the next record can detect a
                    ' change.
                    If Not IsNumeric(txt_Fornecedor.Text) Then
                        Cd_Fornecedor_Aux = Rst_Dados.Fields("CD_FORNECEDOR").Value
                    Else
                        Cd_Fornecedor_Aux = CLng(txt_Fornecedor.Text)
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Cotação - Itens."
                    Application.DoEvents()

                    ' DS_MATERIAL and DS_UNIDADE are concatenated with an empty string so a DBNull
                    ' becomes empty text. Doubling apostrophes keeps the literal valid, so D'AGUA
                    ' is written as D''AGUA.
                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_COTACAO_ITENS (" &
                                              "    CD_COTACAO, " &
                                              "    CD_ITEM, " &
                                              "    CD_USUARIO, " &
                                              "    CD_USUARIOAT, " &
                                              "    CD_MATERIAL, " &
                                              "                                   " &
                                              "    DS_MATERIAL, " &
                                              "                                    " &
                                              "    DS_UNIDADE, " &
                                              "                                   " &
                                              "    NR_QUANTIDADE, " &
                                              "                                                       " &
                                              "    DT_CADASTRO, " &
                                              "    DT_ATUALIZACAO) " &
                                              "VALUES " &
                                              "                                    (" & Codigo_Cotacao & ", " & Cd_item & ",   " &
                                              Variaveis.Codigo_Usuario & ", " &
                                              Variaveis.Codigo_Usuario & ", " &
                                              Rst_Dados.Fields("CD_MATERIAL").Value & ", " &
                                              "'" & Replace(Rst_Dados.Fields("DS_MATERIAL").Value & "", "'", "''") & "', " &
                                              "'" & Replace(Rst_Dados.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " &
                                              Replace(CDbl(Rst_Dados.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " &
                                              "GETDATE(),   " &
                                              "GETDATE())")


                    ' Only rows that came from a solicitation have the matching solicitation item
                    ' flagged X_GEROU_COTACAO, matched on solicitation and material.
                    If Not IsDBNull(Rst_Requisicao.Fields("CD_SOLICITACAO").Value) Then
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_SOLICITACAO_ITENS " &
                                                  "SET X_GEROU_COTACAO = 1 " &
                                                  "WHERE CD_SOLICITACAO = " & Rst_Requisicao.Fields("CD_SOLICITACAO").Value &
                                                  " AND CD_MATERIAL = " & Rst_Dados.Fields("CD_MATERIAL").Value)
                    End If


                    ' The item number advances for every record. A new header resets it to 1 on
                    ' the next pass.
                    Cd_item = Cd_item + 1

                    Rst_Requisicao.MoveNext()

                Loop

                ' Resets the supplier tracker once all records have been processed.
                Cd_Fornecedor_Aux = 0

                If MsgBox("CONFIRMA ENVIAR EMAIL DAS COTAÇÕES GERADAS?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    ' Mailing needs a sender, an SMTP host and a non-zero port.
                    ' Get_Configuracao_Email leaves the host empty and the port 0 when the user
                    ' record has none.
                    If Ds_Remetente = "" OrElse Ds_Smtp = "" OrElse Nr_Porta = 0 Then
                        MsgBox("Email do Usuário não Configurado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Else
                        ' The loop walks all 1000 slots. Only slots filled with a numeric code
                        ' send a mail, and the wait cursor is shown for each send.
                        For i_aux As Long = 0 To Cod_Cotacao.Length - 1
                            If IsNumeric(Cod_Cotacao(i_aux)) Then
                                Cursor.Current = Cursors.WaitCursor
                                Enviar_Email(Cod_Cotacao(i_aux), Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL)
                                Cursor.Current = Cursors.Default
                            End If
                        Next
                    End If
                End If

                ' The success message appears whether or not mails were sent, but only when at
                ' least one record was found.
                MsgBox("COTAÇÕES GERADAS COM SUCESSO!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                dgv_Pesquisa.Focus()

            End If

            ' With no flagged records this is the only step taken after the query, and no message
            ' is shown.
            Rst_Requisicao.Close()

            Rst_Dados = Nothing
            Rst_Requisicao = Nothing
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the logged-in user's SMTP host, port and SSL flag into the form fields that the
    ''' mailing step in Gera_Cotacao reads.
    ''' </summary>
    Private Sub Get_Configuracao_Email()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Configuração SMTP Email."
            Application.DoEvents()

            'Declara as variáveis
            Dim Rst_Dados As New ADODB.Recordset
            Dim Dt_Pesquisa As String
            With Rst_Dados
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' The user's SMTP settings are read from DBO.SEL_USUARIOS.
                Dt_Pesquisa = "SELECT DS_SMTP, X_SSL, NR_PORTA FROM DBO.SEL_USUARIOS WHERE CD_CODUSUARIO = " & Variaveis.Codigo_Usuario

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, Rst_Dados, Dt_Pesquisa)

                Dt_Pesquisa = String.Empty

                ' If the user has no record, the three fields keep whatever values they already
                ' held.
                If .RecordCount > 0 Then

                    If Not IsDBNull(.Fields("DS_SMTP").Value) Then
                        Ds_Smtp = .Fields("DS_SMTP").Value
                    Else
                        Ds_Smtp = ""
                    End If

                    ' A port that is null or not numeric becomes 0, which the mailing check in
                    ' Gera_Cotacao treats as not configured.
                    If IsNumeric(.Fields("NR_PORTA").Value) Then
                        Nr_Porta = .Fields("NR_PORTA").Value
                    Else
                        Nr_Porta = 0
                    End If

                    ' A null SSL flag is read as False, so a connection without SSL is requested.
                    If Not IsDBNull(.Fields("X_SSL").Value) Then
                        X_SSL = .Fields("X_SSL").Value
                    Else
                        X_SSL = False
                    End If

                End If

                ' The recordset is closed inside the With block after all fields have been copied
                ' to the form.
                .Close()

                'Destroi o objeto
                Rst_Dados = Nothing
            End With

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
