' Loads, formats and renumbers the items of a third-party stock audit entry. Localizar reads one
' item row by the ID in Codigo_Pesquisado and copies each column into both the form controls and a
' fresh InventarioEstoqueTerceiroItem in ApuracaoEstoqueItem. It then refreshes the header fields
' from ApuracaoEstoque, rebinds the items grid and reformats the numbers. Carrega_Grid_Itens and
' Atualiza_Item both key on the entry number in ed_Lancamento, and the decimal counts used by
' Formata_Campos come from Carrega_Configuracoes_Filial. Each method catches its own exceptions
' and passes the message and method name to Trata_Erros, so a failure skips only the rest of that
' method.
Partial Public Class frm_Apuracao_Estoque_Terceiros_Itens
    Inherits System.Windows.Forms.Form

    Private Sub Localizar()
        Dim oBM As Object = New System.Object
        Try
            ' Zero means no item was chosen, so the form is left untouched.
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)
            ' A new object is used so that a column skipped below keeps its default rather than
            ' the value of a previously loaded item.
            ApuracaoEstoqueItem = New InventarioEstoqueTerceiroItem
            Dim SqlPesq As String
            With TbApuracaoEstoqueItens
                ' State 1 is ADO's adStateOpen; the recordset is closed first because ADO will not
                ' reopen a recordset that is still open.
                If .State = 1 Then .Close()
                SqlPesq = "SELECT * " &
                            "FROM DBO.SEL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS_ITENS " &
                           "WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(SqlPesq, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' The ID is cleared once the query is sent, so a later call with no new search
                ' stops at the zero guard above.
                Codigo_Pesquisado = 0
                SqlPesq = ""
                ' If no row matches, the controls keep their old contents, but the header, grid
                ' and buttons below are still refreshed.
                If .RecordCount > 0 Then
                    ' IsNumeric returns False for DBNull, so a null column leaves both the control
                    ' and the item property as they were.
                    If IsNumeric(.Fields("CD_ID").Value) Then
                        Me.lbl_ID.Text = .Fields("CD_ID").Value
                        Me.ApuracaoEstoqueItem.Cd_Id = .Fields("CD_ID").Value
                    End If
                    If IsNumeric(.Fields("CD_ITEM").Value) Then
                        Me.ed_Item.Text = .Fields("CD_ITEM").Value
                        Me.ApuracaoEstoqueItem.Cd_Item = .Fields("CD_ITEM").Value
                    End If
                    If IsNumeric(.Fields("CD_MATERIAL").Value) Then
                        Me.txt_Produto.Text = .Fields("CD_MATERIAL").Value
                        Me.ApuracaoEstoqueItem.Cd_Material = .Fields("CD_MATERIAL").Value
                    End If
                    ' The entry number is shown but not stored on the item;
                    ' Carrega_Dados_Cabecalho later overwrites this control with the header's
                    ' Cd_Lancamento.
                    If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then
                        Me.ed_Lancamento.Text = .Fields("CD_LANCAMENTO").Value
                    End If
                    If IsNumeric(.Fields("NR_QUANTIDADE_SAIDA").Value) Then
                        Me.txt_Qtd_Saida.Text = .Fields("NR_QUANTIDADE_SAIDA").Value
                        Me.ApuracaoEstoqueItem.Qtd_Saida = .Fields("NR_QUANTIDADE_SAIDA").Value
                    End If
                    If IsNumeric(.Fields("NR_QUANTIDADE_ENTRADA").Value) Then
                        Me.txt_Qtd_Entrada.Text = .Fields("NR_QUANTIDADE_ENTRADA").Value
                        Me.ApuracaoEstoqueItem.Qtd_Entrada = .Fields("NR_QUANTIDADE_ENTRADA").Value
                    End If
                    If IsNumeric(.Fields("VL_UNITARIO").Value) Then
                        Me.txt_Vl_Unitario.Text = .Fields("VL_UNITARIO").Value
                        Me.ApuracaoEstoqueItem.Vl_Unitario = .Fields("VL_UNITARIO").Value
                    End If
                    If IsNumeric(.Fields("VL_TOTAL").Value) Then
                        Me.ed_Vl_Total.Text = .Fields("VL_TOTAL").Value
                        Me.ApuracaoEstoqueItem.Vl_Total = .Fields("VL_TOTAL").Value
                    End If
                    If Not IsDBNull(.Fields("DS_OBS").Value) Then
                        Me.txt_OBS.Text = .Fields("DS_OBS").Value
                        Me.ApuracaoEstoqueItem.Ds_Obs = .Fields("DS_OBS").Value
                    End If
                    ' This column has no null check, and its value is used directly as a
                    ' zero-based combo index, so it must fall within the items of
                    ' cmb_Indicador_Propriedade; a null or out-of-range value raises an exception
                    ' and skips everything after it.
                    Me.cmb_Indicador_Propriedade.SelectedIndex = .Fields("NR_INDICADOR_PROPRIEDADE").Value
                    Me.ApuracaoEstoqueItem.IndicadorPropriedade = .Fields("NR_INDICADOR_PROPRIEDADE").Value
                    ' The entry date goes only to txt_Data and is not copied to the item.
                    If IsDate(.Fields("DT_LANCAMENTO").Value) Then
                        Me.txt_Data.Text = .Fields("DT_LANCAMENTO").Value
                    End If
                    If IsDate(.Fields("DT_CADASTRO").Value) Then
                        Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                        Me.ApuracaoEstoqueItem.Dt_Cadastro = .Fields("DT_CADASTRO").Value
                    End If
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                        Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                        Me.ApuracaoEstoqueItem.Dt_Atualizacao = .Fields("DT_ATUALIZACAO").Value
                    End If
                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    System.Windows.Forms.Application.DoEvents()
                    ' The user code is copied only when the login text is present, because both
                    ' are checked through DS_LOGIN; CD_USUARIOAT below follows the same rule via
                    ' DS_LOGINAT.
                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                        Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                        Me.ApuracaoEstoqueItem.Cd_Usuario = .Fields("CD_USUARIO").Value
                    End If
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                        Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                        Me.ApuracaoEstoqueItem.Cd_UsuarioAt = .Fields("CD_USUARIOAT").Value
                    End If
                    If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then
                        Me.lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                    End If
                End If
            End With
            ' Stores the focused control's text after the fields are filled, so the value reflects
            ' the loaded record.
            If Not Me.ActiveControl Is Nothing Then
                Variaveis.txt_DescCampo = Me.ActiveControl.Text
            End If
            ' The header must be loaded first because it sets ed_Lancamento, which
            ' Carrega_Totais_Itens converts with CLng to query the grid.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            ' Localizar uses button mode 4, while Novo uses mode 1.
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is the interactive path: it runs only while btn_Novo is enabled, and it offers to
    ''' save through Gravar(0) when btn_Editar is disabled. Comando 2 closes the item recordset
    ''' first. ApuracaoEstoqueItem is replaced before these checks, even when the method then
    ''' returns early.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()
            ApuracaoEstoqueItem = New InventarioEstoqueTerceiroItem
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbApuracaoEstoqueItens.State = 1 Then TbApuracaoEstoqueItens.Close()
            End If

            ' Only an empty date is filled, with the value from Busca_DataHora_Servidor(1); a date
            ' already typed is kept.
            If String.IsNullOrEmpty(txt_Data.Text) Then txt_Data.Text = Busca_DataHora_Servidor(1)
            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites each control's text with the given number of decimal places. Non-numeric text
    ''' becomes 0, and counts outside 0–7 leave the text unchanged. In a culture that groups with
    ''' commas and uses a point for decimals, a count of 2 turns 1234.5 into 1,234.50 and "abc" into
    ''' 0.00.
    ''' </summary>
    Private Sub AplicarFormatacaoDecimal(ListaDeCampos As IList(Of System.Windows.Forms.Control), CasasDecimais As Integer)
        Try
            For Each CampoAtual As Control In ListaDeCampos
                Select Case CasasDecimais
                    Case 0
                        ' If returns either 0 or the text itself, and CDbl converts both to
                        ' Double; case 0 uses no group separator, so 1234.6 becomes 1235.
                        CampoAtual.Text = Format(CDbl(If(IsNumeric(CampoAtual.Text) = False, 0, CampoAtual.Text)), "#0")
                    Case 1
                        CampoAtual.Text = Format(CDbl(If(IsNumeric(CampoAtual.Text) = False, 0, CampoAtual.Text)), "#,#0.0")
                    Case 2
                        CampoAtual.Text = Format(CDbl(If(IsNumeric(CampoAtual.Text) = False, 0, CampoAtual.Text)), "#,##0.00")
                    Case 3
                        ' The extra # signs do not change grouping, because .NET takes group sizes
                        ' from the culture; only the count of 0s after the point differs between
                        ' cases.
                        CampoAtual.Text = Format(CDbl(If(IsNumeric(CampoAtual.Text) = False, 0, CampoAtual.Text)), "#,###0.000")
                    Case 4
                        CampoAtual.Text = Format(CDbl(If(IsNumeric(CampoAtual.Text) = False, 0, CampoAtual.Text)), "#,####0.0000")
                    Case 5
                        CampoAtual.Text = Format(CDbl(If(IsNumeric(CampoAtual.Text) = False, 0, CampoAtual.Text)), "#,#####0.00000")
                    Case 6
                        CampoAtual.Text = Format(CDbl(If(IsNumeric(CampoAtual.Text) = False, 0, CampoAtual.Text)), "#,######0.000000")
                    Case 7
                        CampoAtual.Text = Format(CDbl(If(IsNumeric(CampoAtual.Text) = False, 0, CampoAtual.Text)), "#,#######0.0000000")
                End Select
            Next

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Quantities use the quantity decimal count, while the unit value and the total share the
    ''' unit-value count, so the total shows as many decimals as the unit price.
    ''' </summary>
    Private Sub Formata_Campos()
        Dim ListaDeCamposCantidade As IList(Of System.Windows.Forms.Control) = New List(Of System.Windows.Forms.Control)
        Dim ListaDeCamposValor As IList(Of System.Windows.Forms.Control) = New List(Of System.Windows.Forms.Control)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()

            ListaDeCamposCantidade.Add(Me.txt_Qtd_Saida)
            ListaDeCamposCantidade.Add(Me.txt_Qtd_Entrada)
            AplicarFormatacaoDecimal(ListaDeCamposCantidade, Numero_Casas_Decimais_Quantidade)

            ListaDeCamposValor.Add(Me.txt_Vl_Unitario)
            ListaDeCamposValor.Add(Me.ed_Vl_Total)
            AplicarFormatacaoDecimal(ListaDeCamposValor, Numero_Casas_Decimais_Vl_Unitario)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()
            Me.ed_Lancamento.Text = ApuracaoEstoque.Cd_Lancamento
            Me.ed_DtLancamento.Text = ApuracaoEstoque.Dt_Lancamento
            ' The entity is shown as its code and description joined by " - ".
            Me.ed_Entidade.Text = ApuracaoEstoque.Cd_Entidade & " - " & ApuracaoEstoque.Ds_Entidade
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Formatting runs after the grid is rebound so the edit fields are redisplayed with the
    ''' branch's decimal counts.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            Call Carrega_Grid_Itens()
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds dgv_Detalhamento to every item of the current entry, ordered by item number.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Dim ds As System.Data.DataSet = New DataSet
        Dim bs As System.Windows.Forms.BindingSource = New System.Windows.Forms.BindingSource
        Try
            ' SqlPesq here is a form-level variable, not the local one declared in Localizar. CLng
            ' raises an exception on empty or non-numeric text, so the grid is not refreshed until
            ' an entry number is present.
            SqlPesq = "SELECT * " &
                        "FROM DBO.SEL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS_ITENS " &
                       "WHERE (CD_LANCAMENTO = " & CLng(Me.ed_Lancamento.Text) & ") " &
                    "ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)
            ' Set_Data_Pesquisa receives the table name under which the result is read back two
            ' lines below; the two names must match.
            Call Set_Data_Pesquisa(SqlPesq, ds, "SEL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS_ITENS", 0)

            bs.DataSource = ds
            bs.DataMember = ds.Tables("SEL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS_ITENS").TableName
            Me.dgv_Detalhamento.DataSource = bs
            ' A positive Linha_Atual moves the selection from row 0 to that row, and it must be
            ' lower than the grid's row count. Zero leaves the grid's default selection.
            If Me.Linha_Atual > 0 Then
                Me.dgv_Detalhamento.Rows.Item(0).Selected = False
                Me.dgv_Detalhamento.Rows.Item(Me.Linha_Atual).Selected = True
            End If

            Call Loading_Fim(False)
            SqlPesq = ""
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the entry's items so their codes run without gaps; for example, items 2, 5 and 9
    ''' become 1, 2 and 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Dim oRs As ADODB.Recordset = New ADODB.RecordsetClass
        Try
            With oRs
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is adUseClient, which gives a RecordCount and a static copy of the rows, so
                ' the UPDATEs below do not disturb the loop.
                .CursorLocation = 3

                SqlPesq = "SELECT * " &
                            "FROM DBO.TBL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS_ITENS " &
                           "WHERE (CD_LANCAMENTO = " & CLng(Me.ed_Lancamento.Text) & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, oRs, SqlPesq)
                SqlPesq = ""
                If .RecordCount > 0 Then
                    ' Items become 1, 2, 3... in item order.
                    Dim CdItem As Integer = 1

                    ' Ascending order prevents collisions when the codes are distinct and
                    ' positive: the k-th smallest code is at least k, so the new number never
                    ' equals a code still waiting to be processed. Two rows with the same code
                    ' would both be changed by the first UPDATE that matches them.
                    .MoveFirst()

                    While Not .EOF
                        ' Each row is matched by its old code within the entry, because the
                        ' recordset still holds the values read before any update.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS_ITENS " &
                                                       "SET CD_ITEM = " & CdItem & " " &
                                                     "WHERE (CD_LANCAMENTO = " & CLng(Me.ed_Lancamento.Text) & ") " &
                                                       "AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        CdItem += 1

                        .MoveNext()
                    End While
                End If

                .Close()

                oRs = Nothing
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Column 0 is aligned by position and the rest by name; a missing column name raises an
    ''' exception and skips the remaining lines, including the AutoGenerateColumns change.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            Me.dgv_Detalhamento.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            Me.dgv_Detalhamento.Columns.Item("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns.Item("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns.Item("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Detalhamento.Columns.Item("NR_QUANTIDADE_SAIDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns.Item("NR_QUANTIDADE_ENTRADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns.Item("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns.Item("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns.Item("DT_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns.Item("DS_OBS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' With auto-generation off, a later rebinding in Carrega_Grid_Itens does not create
            ' the columns anew, so these header styles are kept.
            Me.dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the decimal counts of the current company and branch into the fields that
    ''' Formata_Campos uses.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            System.Windows.Forms.Application.DoEvents()
            Dim ORs As ADODB.Recordset = New ADODB.RecordsetClass
            Dim Sql As String = ""
            With ORs
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3 'CursorLocationEnum.adUseClient

                Sql = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO " &
                        "FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA " &
                       "WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, ORs, Sql)
                Sql = ""

                If .RecordCount > 0 Then
                    ' A null column keeps whatever count the field already held; only a missing
                    ' row falls back to 2.
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                        Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    End If
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    End If
                Else
                    ' With no matching branch row, both quantities and values default to two
                    ' decimals.
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If
                .Close()
                ORs = Nothing
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' The click is turned into the keystroke named by Busca_Descricao_Tecla(Cd_Novo),
            ' wrapped in braces as SendKeys expects, so it follows the same path as pressing that
            ' key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
