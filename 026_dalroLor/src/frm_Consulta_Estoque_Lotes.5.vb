' Generates an automatic fractioning from the current quick order and the stock lot grid, and
' handles the grid form's keys, header layout and startup. Gera_Fracionamento writes a header row
' built from the order, one entry item for the ordered product and one exit item for the
' Cod_Fracionado product, and marks the header with status 2. It then replays both item tables
' through stored procedures to recalculate stock. It reads its inputs from frm_Pedidos_Rapido and
' from dgv_Estoque's current row, so both must hold data when it runs. Executa_Sql binds its
' values to the ? placeholders by position, and the Enter key routes to Multi_Selecao or
' Selecionar depending on how many grid rows are selected.
Imports System.Windows.Forms

Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Tabelas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio

Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Printing

Imports MivorioTypes

Partial Public Class frm_Consulta_Estoque_Lotes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only when Cod_Fracionado is numeric and otherwise returns silently. Each step writes to
    ''' the database as soon as it runs, and nothing here opens a transaction. An exception partway
    ''' through therefore leaves the rows already written in place, and the catch at the end only
    ''' reports the message through Trata_Erros.
    ''' </summary>
    Private Sub Gera_Fracionamento()
        Try
            If IsNumeric(Cod_Fracionado) Then
                ' CDbl throws on a non-numeric quantity, which lands in the outer catch. A zero or
                ' negative quantity is refused with a warning, because both item quantities and
                ' all costs below are derived from it.
                If CDbl(frm_Pedidos_Rapido.txt_NrQuantidade.Text) <= 0 Then
                    MsgBox("Fracionamento Automático não pode ser Realizado!" + vbCrLf + _
                            "A Quantidade do Produto que deverá Sair do Estoque deve ser Informado no Pedido Atual.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' Answering No aborts before anything is written.
                If MsgBox("Foi Selecionado um Produto de Fracionamento!" + vbCrLf + _
                        "Deseja Gerar o Fracionamento Automático?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub

                End If

                Dim Cd_Fracionamento As String = ""
                Dim Sql As String = ""

                ' DoEvents lets the status bar repaint before the next blocking database call; the
                ' same pairing repeats before every step below.
                frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Fracionamento."
                Application.DoEvents()

                ' The header is copied through INSERT ... SELECT from SEL_PEDIDOS, so if no order
                ' row matches the code, no header row is inserted. Status starts at 1 and is moved
                ' to 2 only after the items are written. DT_LANCAMENTO keeps only the date part of
                ' the server's time, formatted yyyy/MM/dd and converted with style 102.
                Sql = "INSERT INTO " & _
                             "DBO.TBL_FRACIONAMENTO_PRODUCAO " & _
                                    "(   CD_USUARIO, " & _
                                    "            CD_USUARIOAT, " & _
                                    "            CD_EMPRESA, " & _
                                    "            CD_FILIAL, " & _
                                    "            CD_STATUS, " & _
                                    "           DS_OBS, " & _
                                    "            DT_LANCAMENTO, " & _
                                    "            DT_CADASTRO, " & _
                                    "            DT_ATUALIZACAO) " & _
                             "SELECT " & _
                                    " " & Codigo_Usuario & ", " & _
                                    " " & Codigo_Usuario & ", " & _
                                    " " & Codigo_Empresa & ", " & _
                                    " " & Codigo_Filial & ", " & _
                                    " 1, " & _
                                    "        ?," & _
                                    " CONVERT(DATETIME, '" + Format(Busca_DataHora_Servidor(1), "yyyy/MM/dd") + "', 102)" + ", " & _
                                    " GETDATE(),  " & _
                                    " GETDATE() " & _
                             "FROM DBO.SEL_PEDIDOS WHERE CD_PEDIDO = ?"


                ' The two values fill the placeholders in order: first DS_OBS, then CD_PEDIDO,
                ' both built from the order's lbl_Cod label.
                Executa_Sql(Sql, "IMPORTADO PEDIDO NR. " & frm_Pedidos_Rapido.lbl_Cod.Text, frm_Pedidos_Rapido.lbl_Cod.Text)
                ' The new header key is read back by table name, and every later statement is
                ' keyed on it. If it is not numeric, the item inserts are skipped.
                Cd_Fracionamento = Busca_Identity("TBL_FRACIONAMENTO_PRODUCAO")

                If IsNumeric(Cd_Fracionamento) Then

                    Dim Ds_Abreviatura As String = ""

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Unidade Produto de Entrada."
                    Application.DoEvents()

                    ' CLng turns the product text into an integer before it is placed in the
                    ' filter, so a non-numeric product code throws here instead of reaching the
                    ' query.
                    Ds_Abreviatura = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_ABREVIATURA", "SEL_MATERIAIS", "CD_MATERIAL = " + CStr(CLng(frm_Pedidos_Rapido.txt_Produto.Text)), "", "")


                    'Gera Itens de Entrada do Fracionamento - Caso ->        Cod_Fracionado     = Produto de Entrada
                    '===================================================================================================================================================================================================================================================================================================================
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Fracionamento Entrada."
                    Application.DoEvents()

                    ' Decimal values are written as literals, and Replace swaps a comma decimal
                    ' separator for a dot. For example, a quantity rendered as 2,5 under a comma
                    ' locale reaches SQL as 2.5. Unit cost is the order product's average cost in
                    ' the current branch, and total cost is that cost times the quantity, so 10
                    ' units at 3.2 give 32. Busca_CustoMedio is called once for each value.
                    Sql = "INSERT INTO " & _
                                "DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA " & _
                                       "(    CD_FRACIONAMENTO, " & _
                                                                       "     CD_MATERIAL, " & _
                                                                       "                            CD_ITEM, " & _
                                       "            CD_LOTE, " & _
                                                                       "                            CD_USUARIO, " & _
                                                                       "            CD_USUARIOAT, " & _
                                                                       "            DS_MATERIAL, " & _
                                                                       "            DS_UNIDADE, " & _
                                                                       "           NR_QUANTIDADE, " & _
                                                                       "             VL_CUSTO_UNITARIO, " & _
                                                                       "                VL_CUSTO_TOTAL, " & _
                                                                       "            DT_CADASTRO, " & _
                                                                       "            DT_ATUALIZACAO) " & _
                                "VALUES  " & _
                                                                         "(" & Cd_Fracionamento & ", " & _
                                                                       " ?, " & _
                                                                       "                           1,   " & _
                                      " ?, " & _
                                                                        " " & Codigo_Usuario & ", " & _
                                                                        " " & Codigo_Usuario & ", " & _
                                                                       " ?, " & _
                                                                       " ?, " & _
                                                                       " " & Replace(CStr(CDbl(frm_Pedidos_Rapido.txt_NrQuantidade.Text)), ",", ".") & ", " & _
                                                                       " " & Replace(CStr(CDbl(Busca_CustoMedio(frm_Pedidos_Rapido.txt_Produto.Text, Codigo_Filial))), ",", ".") & ", " & _
                                                                       " " & Replace(CStr(CDbl(Busca_CustoMedio(frm_Pedidos_Rapido.txt_Produto.Text, Codigo_Filial)) * CDbl(frm_Pedidos_Rapido.txt_NrQuantidade.Text)), ",", ".") & ", " & _
                                                                        " GETDATE(),  " & _
                                                                        " GETDATE()) "

                    ' The entry material is the order's product from txt_Produto, and its unit is
                    ' the one looked up from that same product. The lot comes from the grid's current
                    ' row, so a row must be current here.
                    Executa_Sql(Sql, frm_Pedidos_Rapido.txt_Produto.Text, CStr(dgv_Estoque.CurrentRow.Cells("CD_LOTE").Value), frm_Pedidos_Rapido.lbl_Produto.Text, Ds_Abreviatura)

                    'Gera Itens de Saída do Fracionamento - Caso ->        Cod_Fracionado     = Produto de Saída
                    '===================================================================================================================================================================================================================================================================================================================
                    Dim Cd_ProdutoSaida As String = ""
                    Dim Ds_ProdutoSaida As String = ""
                    Dim Ds_AbreviaturaSaida As String = ""
                    Dim Nr_Densidade As String = ""

                    ' The exit material is the fractioning product itself; it is concatenated
                    ' directly into the filters and the insert below.
                    Cd_ProdutoSaida = Cod_Fracionado

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Produto de Saída."
                    Application.DoEvents()

                    ' The exit item's description and unit are read from the database for the exit
                    ' product, rather than from the order form as for the entry item.
                    Ds_ProdutoSaida = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_MATERIAL", "TBL_MATERIAIS", "CD_MATERIAL = " + Cd_ProdutoSaida, "", "")

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Unidade Produto de Saída."
                    Application.DoEvents()

                    Ds_AbreviaturaSaida = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_ABREVIATURA", "SEL_MATERIAIS", "CD_MATERIAL = " + Cd_ProdutoSaida, "", "")

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Densidade do Produto."
                    Application.DoEvents()
                    ' Density is read for the entry product (txt_Produto), not the exit product,
                    ' and it scales the exit quantity and exit total cost below. CDbl throws later
                    ' if this lookup returns text that is not a number.
                    Nr_Densidade = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_DENSIDADE", "TBL_MATERIAIS", "CD_MATERIAL = " + CStr(CLng(frm_Pedidos_Rapido.txt_Produto.Text)), "", "")

                    frm_Principal.st_Status.Text = "Aguarde... Gravando Fracionamento Saída."
                    Application.DoEvents()

                    ' Exit quantity is the order quantity times that density. Exit total cost is
                    ' the exit product's average cost times that same product, so 10 units with
                    ' density 0.8 and cost 2.5 give quantity 8 and total 20. Description and unit
                    ' are inlined with single quotes doubled, so a description containing an
                    ' apostrophe is stored intact.
                    Sql = "INSERT INTO " & _
                               "DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA " & _
                                      "(    CD_FRACIONAMENTO, " & _
                                                                      "     CD_MATERIAL, " & _
                                                                      "              CD_ITEM, " & _
                                      "            CD_LOTE, " & _
                                                                      "            CD_USUARIO, " & _
                                                                      "            CD_USUARIOAT, " & _
                                                                      "            DS_MATERIAL, " & _
                                                                      "            DS_UNIDADE, " & _
                                                                      "                            NR_QUANTIDADE, " & _
                                      "             VL_CUSTO_UNITARIO, " & _
                                                                      "                VL_CUSTO_TOTAL, " & _
                                                                      "            DT_CADASTRO, " & _
                                                                      "         DT_ATUALIZACAO) " & _
                               "VALUES  " & _
                                                                           "(" & Cd_Fracionamento & ", " & _
                                                                         " " & Cd_ProdutoSaida & ", " & _
                                                                         "           1,   " & _
                                        " ?, " & _
                                                                          " " & Codigo_Usuario & ", " & _
                                                                          " " & Codigo_Usuario & ", " & _
                                                                         "'" & Replace(Ds_ProdutoSaida, "'", "''") & "', " & _
                                                                         "'" & Replace(Ds_AbreviaturaSaida, "'", "''") & "', " & _
                                                                         " " & Replace(CStr(CDbl(frm_Pedidos_Rapido.txt_NrQuantidade.Text) * CDbl(Nr_Densidade)), ",", ".") & ", " & _
                                                                         " " & Replace(CStr(CDbl(Busca_CustoMedio(Cd_ProdutoSaida, Codigo_Filial))), ",", ".") & ", " & _
                                                                         " " & Replace(CStr(CDbl(Busca_CustoMedio(Cd_ProdutoSaida, Codigo_Filial)) * CDbl(frm_Pedidos_Rapido.txt_NrQuantidade.Text) * CDbl(Nr_Densidade)), ",", ".") & ", " & _
                                                                          " GETDATE(),  " & _
                                                                          " GETDATE()) "

                    ' Only the lot is bound here, and it is the same grid lot used for the entry
                    ' item.
                    Executa_Sql(Sql, CStr(dgv_Estoque.CurrentRow.Cells("CD_LOTE").Value))


                End If

                ' Moves the header to status 2 once the item inserts above have run.
                Sql = "UPDATE " & _
                            "DBO.TBL_FRACIONAMENTO_PRODUCAO " & _
                      "SET CD_STATUS = 2 " & _
                      "WHERE CD_FRACIONAMENTO = " & Cd_Fracionamento
                ' Runs directly on the shared connection instead of through Executa_Sql, because
                ' this statement has no placeholders.
                ConexaoBd.CnBanco.Execute(Sql)

                '****************************************************************************************************************************************************************************************************************************
                'Atualiza o Estoque
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Fracionamento Entrada."
                Application.DoEvents()

                Dim Rst_Registro As New ADODB.Recordset
                With Rst_Registro
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount report the real row count before the
                    ' loop starts.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Reads every entry item of this fractioning together with the header's
                    ' company, branch and posting date, which the stock procedure takes for each
                    ' item.
                    Sql = "SELECT " & _
                               "DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO, " & _
                               "DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA.CD_ID, " & _
                               "DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA.CD_LOTE, " & _
                               "DBO.TBL_FRACIONAMENTO_PRODUCAO.DT_LANCAMENTO, " & _
                               "DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FILIAL, " & _
                               "DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_EMPRESA, " & _
                               "DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA.CD_MATERIAL " & _
                           "FROM DBO.TBL_FRACIONAMENTO_PRODUCAO " & _
                           "INNER JOIN DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA " & _
                           "ON DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO = DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA.CD_FRACIONAMENTO " & _
                           "WHERE(DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO = " & Cd_Fracionamento & ")"

                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Registro, Sql)
                    Sql = String.Empty

                    Try
                    ' An empty result skips the loop, so no stock is recalculated for entries.
                    If .RecordCount > 0 Then

                        Do While Not .EOF

                            ' Each entry item is posted through PROCEDURE_CALCULA_ESTOQUE with the
                            ' literal 5 as its second argument and the posting date as a six-digit
                            ' yyMMdd string. The exit loop below passes 47 in the same position.
                            ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 5," & .Fields("CD_FRACIONAMENTO").Value & ", " & .Fields("CD_ID").Value & ", " + "'" + CStr(Format(.Fields("DT_LANCAMENTO").Value, "yyMMdd")) + "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)

                            'ATUALIZA ESTOQUE LOTES
                            If IsNumeric(.Fields("CD_LOTE").Value) Then
                                ' Lot stock is recalculated only when the entry item carries a
                                ' numeric lot; an empty or null lot skips this call.
                                ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & .Fields("CD_LOTE").Value & ", " & .Fields("CD_MATERIAL").Value)
                            End If

                            .MoveNext()

                        Loop

                    End If

                    Finally
                        ' Fechar_Recordset runs in Finally, so the recordset is closed even when a
                        ' procedure call throws. The exception still rises to the outer catch.
                        Call Fechar_Recordset(Rst_Registro)
                    End Try
                    Rst_Registro = Nothing
                End With


                'Atualiza o Estoque
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Fracionamento Saída."
                Application.DoEvents()

                Dim Rst_RegistroSaida As New ADODB.Recordset
                With Rst_RegistroSaida
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Follows the same pattern for exit items, but no CD_LOTE is selected. The
                    ' exit loop therefore recalculates only general stock, never lot stock.
                    Sql = "SELECT " & _
                               "DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO, " & _
                               "DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA.CD_ID, " & _
                               "DBO.TBL_FRACIONAMENTO_PRODUCAO.DT_LANCAMENTO, " & _
                               "DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FILIAL, " & _
                               "DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_EMPRESA, " & _
                               "DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA.CD_MATERIAL " & _
                           "FROM DBO.TBL_FRACIONAMENTO_PRODUCAO " & _
                           "INNER JOIN DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA " & _
                           "ON DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO = DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA.CD_FRACIONAMENTO " & _
                           "WHERE(DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO = " & Cd_Fracionamento & ")"

                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_RegistroSaida, Sql)
                    Sql = String.Empty

                    Try
                    If .RecordCount > 0 Then

                        Do While Not .EOF

                            ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 47," & .Fields("CD_FRACIONAMENTO").Value & ", " & .Fields("CD_ID").Value & ", " + "'" + CStr(Format(.Fields("DT_LANCAMENTO").Value, "yyMMdd")) + "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)

                            .MoveNext()

                        Loop

                    End If

                    Finally
                        Call Fechar_Recordset(Rst_RegistroSaida)
                    End Try
                    Rst_RegistroSaida = Nothing
                End With

                ' Shown only after both stock loops finish; the code displayed is the new header
                ' key.
                MsgBox("FRACIONAMENTO GERADO COM SUCESSO!" + vbCrLf + _
                       "Código do Fracionamento: " + Cd_Fracionamento, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, My.Application.Info.Title)


            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a text command on the shared connection and appends one input parameter per value, in
    ''' order, so the values must follow the order of the ? marks in the SQL. Every value is sent as
    ''' a Unicode string, leaving the database to convert it to the column type. The size is the
    ''' text length but never below 1, so an empty value still gets a usable parameter size.
    ''' </summary>
    Private Sub Executa_Sql(ByVal Sql As String, ByVal ParamArray Valores() As String)
        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = ConexaoBd.CnBanco
        Cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        Cmd.CommandText = Sql
        For Each Valor As String In Valores
            Cmd.Parameters.Append(Cmd.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Valor)), Valor))
        Next
        Cmd.Execute()
    End Sub

    Private Sub Alinha_Header()
        Try

            dgv_Estoque.Columns("DT_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Estoque.Columns("DT_FABRICACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Estoque.Columns("VL_MINIMO_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("VL_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_ESTOQUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Turning off AutoGenerateColumns keeps later data binding from adding columns beyond
            ' those defined on the grid. The alignments above rely on those named columns already
            ' existing, and a missing one throws into the catch.
            dgv_Estoque.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only updates the status bar text, with a repaint in between, and leaves it set to Pronto.
    ''' </summary>
    Private Sub Formata_Campos()
        Try


            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()


            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each shortcut is honoured only when Shift is not held. Cd_Pesquisar reloads through
    ''' Get_Estoque, Cd_InfoTab shows table information for SEL_MATERIAIS_ESTOQUE_LOTES and returns
    ''' at once, and Cd_Sair closes the form. All three leave Handled false.
    ''' </summary>
    Private Sub frm_Consulta_Estoque_Lotes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = Cd_Pesquisar And e.Shift = vbFalse Then
                e.Handled = False
                Call Get_Estoque()
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = vbFalse Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "", "SEL_MATERIAIS_ESTOQUE_LOTES")
                Exit Sub

            End If

            If e.KeyCode = Cd_Sair And e.Shift = vbFalse Then
                e.Handled = False
                Me.Close()
            End If

            If e.KeyCode = Keys.Enter And e.Shift = vbFalse Then
                ' Enter is marked handled so it is consumed here and goes to the selection
                ' routine.
                e.Handled = True
                TestaMultiSelecao()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Two or more selected rows go to Multi_Selecao, while one or none go to Selecionar.
    ''' </summary>
    Private Sub TestaMultiSelecao()
        If dgv_Estoque.SelectedRows.Count > 1 Then
            Multi_Selecao()
        Else
            Selecionar()
        End If
    End Sub

    Private Sub frm_Consulta_Estoque_Lotes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form is passed to Enter_Tab together with the form itself.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Consulta_Estoque_Lotes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Call Dicas_BarraMenu(Me, nav_Bar)
            ' Alinha_Header needs the grid's designer columns, and it switches off automatic
            ' column generation before the settings load that follows.
            Alinha_Header()

            Carrega_Imagens()
            '================================================================================================
            Carrega_Configuracoes_Formulario(Me)
            Carrega_Configuracoes_Empresa()

            ' Records frm_Nome into frm_Chamou_Local once the form and company settings have
            ' loaded.
            frm_Chamou_Local = frm_Nome
            '================================================================================================
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
