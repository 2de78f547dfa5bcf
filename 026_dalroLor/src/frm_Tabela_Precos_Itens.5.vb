' Part of the Windows form that shows one item of a price table, taking the parent table's code
' and header fields from frm_Tabela_Precos. Localizar reads an item row chosen by
' Codigo_Pesquisado into the controls. It then calls Carrega_Dados_Cabecalho to copy the header
' and Carrega_Totais_Itens to count the table's items, reload the grid and run Formata_Campos,
' which rewrites numeric text in a fixed format. Novo prepares a fresh entry and may first offer
' to save. Each method shows progress in a status bar and passes any exception to Trata_Erros with
' its own method name.
Partial Public Class frm_Tabela_Precos_Itens
    Inherits System.Windows.Forms.Form

#Region "Campos"
#End Region
#Region "Localizar Registro"
    ''' <summary>
    ''' Exits at once when Codigo_Pesquisado is zero. Otherwise it filters on the parent table code,
    ''' which is read from frm_Tabela_Precos.lbl_Cod through Val so non-numeric text becomes 0, and
    ''' on the searched item code. A column is copied into its control only if it passes a type
    ''' check, so a null column leaves that control as Type_Cast left it.
    ''' </summary>
    Private Sub Localizar()
        Dim Selecao As String
        Dim Tabela As ADODB.Recordset

        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            Else
                Type_Cast(Me) 'Para todos os campos do formulário
                frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
                Application.DoEvents()

                Call Loading_Inicia(False)

                Tabela = TbTabela_PrecosItens
                ' State 1 is the open state; the shared recordset is closed first so it can be
                ' reopened with the new query.
                If Tabela.State = 1 Then Tabela.Close()
                Selecao = "SELECT * FROM DBO.SEL_TABELA_PRECOS_ITENS " &
                          "WHERE (CD_TABELA_PRECO = " & CLng(Val(frm_Tabela_Precos.lbl_Cod.Text)) & ") " &
                          "AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                ' No connection argument is given, so the recordset must already carry its own
                ' ActiveConnection.
                Tabela.Open(Selecao, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' Clearing the search code means a later call exits at the zero check unless a new
                ' code is set.
                Codigo_Pesquisado = Nothing : Selecao = String.Empty
                ' With no matching row, only the buttons are reset. Header, totals and grid are
                ' not loaded, and the main status bar keeps its "Buscando Registro" text.
                If Tabela.RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Exit Sub
                End If

                ' Numeric columns use IsNumeric, which is False for DBNull, so a null value never
                ' reaches the control's Text.
                If IsNumeric(CType(Tabela.Fields("CD_ID").Value, Object)) = True Then lbl_ID.Text = Tabela.Fields("CD_ID").Value


                If IsNumeric(CType(Tabela.Fields("CD_ITEM").Value, Object)) = True Then ed_Item.Text = Tabela.Fields("CD_ITEM").Value

                If IsNumeric(CType(Tabela.Fields("CD_MATERIAL").Value, Object)) = True Then
                    txt_Produto.Text = Tabela.Fields("CD_MATERIAL").Value
                End If

                If IsNumeric(CType(Tabela.Fields("CD_FORMA_PAGAMENTO").Value, Object)) = True Then txt_FrPagto.Text = Tabela.Fields("CD_FORMA_PAGAMENTO").Value
                If IsNumeric(CType(Tabela.Fields("CD_CARTEIRA").Value, Object)) = True Then txt_Carteira.Text = Tabela.Fields("CD_CARTEIRA").Value

                If IsNumeric(CType(Tabela.Fields("VL_UNITARIO").Value, Object)) = True Then txt_VlUnitario.Text = Tabela.Fields("VL_UNITARIO").Value

                If IsNumeric(CType(Tabela.Fields("VL_CUSTO").Value, Object)) = True Then ed_VlCusto.Text = Tabela.Fields("VL_CUSTO").Value
                If IsNumeric(CType(Tabela.Fields("VL_MARGEM").Value, Object)) = True Then txt_VlMargem.Text = Tabela.Fields("VL_MARGEM").Value
                If IsNumeric(CType(Tabela.Fields("VL_BASE_TABELA").Value, Object)) = True Then txt_VlBase_Tabela.Text = Tabela.Fields("VL_BASE_TABELA").Value

                If IsNumeric(CType(Tabela.Fields("PR_COMISSAO").Value, Object)) = True Then txt_PrComissao.Text = Tabela.Fields("PR_COMISSAO").Value
                If IsNumeric(CType(Tabela.Fields("PR_LUCRO_ESTIMADO").Value, Object)) = True Then txt_PrLucroEstimado.Text = Tabela.Fields("PR_LUCRO_ESTIMADO").Value
                If IsNumeric(CType(Tabela.Fields("PR_LUCRO_MINIMO_ESTIMADO").Value, Object)) = True Then txt_PrLucroMinimoEstimado.Text = Tabela.Fields("PR_LUCRO_MINIMO_ESTIMADO").Value
                If IsNumeric(CType(Tabela.Fields("VL_MINIMO").Value, Object)) = True Then txt_VlMinimo_Tabela.Text = Tabela.Fields("VL_MINIMO").Value

                If IsNumeric(CType(Tabela.Fields("CD_MOEDA").Value, Object)) = True Then txt_Moeda.Text = Tabela.Fields("CD_MOEDA").Value

                ' Text columns use IsDBNull instead, so an empty string in the database is still
                ' copied and clears the control.
                If Not IsDBNull(CType(Tabela.Fields("DS_DESCONTO_ADICIONAL").Value, Object)) = True Then txt_Desconto_Adicional.Text = Tabela.Fields("DS_DESCONTO_ADICIONAL").Value
                If Not IsDBNull(CType(Tabela.Fields("DS_DESCONTO_PROMOCIONAL").Value, Object)) = True Then txt_Desconto_Promocional.Text = Tabela.Fields("DS_DESCONTO_PROMOCIONAL").Value

                ' Dates are checked with IsDate and shown in the default date-to-string
                ' conversion.
                If IsDate(CType(Tabela.Fields("DT_CADASTRO").Value, Object)) = True Then lbl_DtCadastro.Text = Tabela.Fields("DT_CADASTRO").Value
                If IsDate(CType(Tabela.Fields("DT_ATUALIZACAO").Value, Object)) = True Then lbl_DtAtualizacao.Text = Tabela.Fields("DT_ATUALIZACAO").Value

                ' This message goes to the form's own st_Status, while the start and end messages
                ' go to frm_Principal's status bar.
                st_Status.Text = "Aguarde... Atualizando Relacionamentos." : Application.DoEvents()
                If Not IsDBNull(CType(Tabela.Fields("DS_LOGIN").Value, Object)) = True Then lbl_Usuario.Text = Tabela.Fields("DS_LOGIN").Value
                If Not IsDBNull(CType(Tabela.Fields("DS_LOGINAT").Value, Object)) = True Then lbl_UsuarioAt.Text = Tabela.Fields("DS_LOGINAT").Value

                If Not IsDBNull(CType(Tabela.Fields("DS_MATERIAL").Value, Object)) = True Then
                    lbl_Produto.Text = Tabela.Fields("DS_MATERIAL").Value
                End If

                If Not IsDBNull(CType(Tabela.Fields("DS_UNIDADE").Value, Object)) = True Then lbl_Unidade.Text = Tabela.Fields("DS_UNIDADE").Value

                If Not IsDBNull(CType(Tabela.Fields("DS_FORMA_PAGAMENTO").Value, Object)) = True Then lbl_FrPagto.Text = Tabela.Fields("DS_FORMA_PAGAMENTO").Value
                If Not IsDBNull(CType(Tabela.Fields("DS_CARTEIRA").Value, Object)) = True Then lbl_Carteira.Text = Tabela.Fields("DS_CARTEIRA").Value

                If Not IsDBNull(CType(Tabela.Fields("DS_MOEDA").Value, Object)) = True Then lbl_Moeda.Text = Tabela.Fields("DS_MOEDA").Value
                If Not IsDBNull(CType(Tabela.Fields("DS_MOEDA_SINGULAR").Value, Object)) = True Then lblMoedaSingular.Text = Tabela.Fields("DS_MOEDA_SINGULAR").Value

                ' Nr_Margem_ST and Pr_IPI are read only when their grid columns are visible.
                ' Otherwise they keep their earlier values, which Formata_Campos sets to 0 if they
                ' are not numeric.
                If dgv_Detalhamento.Columns("NR_MARGEM_SITUACAO_TRIBUTARIA").Visible Then
                    If IsNumeric(Tabela.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value) = True Then Nr_Margem_ST = Tabela.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value
                End If

                If dgv_Detalhamento.Columns("AL_IPI").Visible Then
                    If IsNumeric(Tabela.Fields("AL_IPI").Value) = True Then Pr_IPI = Tabela.Fields("AL_IPI").Value
                End If

                ' Only the local reference is dropped; TbTabela_PrecosItens itself stays open with
                ' the loaded row.
                Tabela = Nothing

                ' The header must be loaded first, because Carrega_Totais_Itens builds its query
                ' from ed_Tabela, which is filled here.
                Call Carrega_Dados_Cabecalho()

                Call Carrega_Totais_Itens()

                Call Controla_Botoes(4)

                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            ' An exception skips every later step, so buttons and status text stay as they were at
            ' the failing point.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Novo Registro"
    ''' <summary>
    ''' Comando 0 means the call came from the form itself: it returns if btn_Novo is disabled, and
    ''' it offers to save when btn_Editar is disabled. Comando 2 closes the item recordset. Any
    ''' other value skips both branches and goes straight to clearing and formatting.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro." : Application.DoEvents()
            If Comando = 0 Then 'Se vier do Ambiente
                If btn_Novo.Enabled = False Then Exit Sub
                'Antes de Novo Controla se editando então salva.
                If btn_Editar.Enabled = False Then
                    ' Gravar(0) runs only on Yes; answering No goes on to clear the fields without
                    ' saving.
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then Gravar(0)
                End If
            End If

            If Comando = 2 Then If TbTabela_PrecosItens.State = 1 Then TbTabela_PrecosItens.Close()

            Call Valida_Custo()

            Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Carrega Dados Padrao"
    ''' <summary>
    ''' Copies the parent table's code, name, creation date and user from frm_Tabela_Precos. It
    ''' reads that form's controls directly, so that form must already hold the current table.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão." : Application.DoEvents()
            ed_Tabela.Text = frm_Tabela_Precos.lbl_Cod.Text
            lab_Tabela.Text = frm_Tabela_Precos.txt_Tabela.Text
            ed_DtEmissao.Text = frm_Tabela_Precos.lbl_DtCadastro.Text
            ed_Usuario.Text = frm_Tabela_Precos.lbl_Usuario.Text
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Carrega dados Totais"
    Private Sub Carrega_Totais_Itens()
        Dim Tabela As ADODB.Recordset
        Dim Selecao As String
        Try
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens." : Application.DoEvents()
            ' An empty Source means the totals recordset has never been opened. Later calls skip
            ' this block and only Requery, reusing the first SQL text and the table code captured
            ' in it.
            If TbTabela_Precos_Total.Source = "" Then
                Tabela = TbTabela_Precos_Total
                If Tabela.State = 1 Then Tabela.Close()

                ' A table with no items gives NR_QUANTIDADE = 0 rather than no row.
                Selecao = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE FROM DBO.TBL_TABELA_PRECOS_ITENS " &
                          "WHERE (CD_TABELA_PRECO = " & CLng(Val(ed_Tabela.Text)) & ")"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbTabela_Precos_Total, Selecao)
                Selecao = String.Empty

                Tabela = Nothing
            End If

            With TbTabela_Precos_Total
                .Requery()
                ' The count is formatted later by Formata_Campos as "Standard". For example, 12
                ' becomes "12.00" under a culture using a period for decimals.
                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
            End With

            ' The grid is refreshed before Formata_Campos, so the column formats set there apply
            ' to the rows just loaded.
            Carrega_Grid_Itens()

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Formata Campos e Grid"
    ''' <summary>
    ''' Each numeric text box whose text is not numeric is set to 0 first. Without that, CDbl in the
    ''' unit-price branch would throw on text such as an empty string.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos." : Application.DoEvents()
            If Not IsNumeric(txt_VlUnitario.Text) Then txt_VlUnitario.Text = 0
            If Not IsNumeric(ed_TotalQuantidade.Text) Then ed_TotalQuantidade.Text = 0
            If Not IsNumeric(ed_TotalVl_Produtos.Text) Then ed_TotalVl_Produtos.Text = 0

            If Not IsNumeric(txt_VlMargem.Text) Then txt_VlMargem.Text = 0
            If Not IsNumeric(txt_PrComissao.Text) Then txt_PrComissao.Text = 0
            If Not IsNumeric(txt_PrLucroEstimado.Text) Then txt_PrLucroEstimado.Text = 0
            If Not IsNumeric(txt_PrLucroMinimoEstimado.Text) Then txt_PrLucroMinimoEstimado.Text = 0
            If Not IsNumeric(ed_VlCusto.Text) Then ed_VlCusto.Text = 0
            If Not IsNumeric(txt_VlBase_Tabela.Text) Then txt_VlBase_Tabela.Text = 0
            If Not IsNumeric(txt_VlMinimo_Tabela.Text) Then txt_VlMinimo_Tabela.Text = 0

            ' Pr_IPI and Nr_Margem_ST may be left non-numeric by Localizar; they are reset to 0
            ' here.
            If Not IsNumeric(Pr_IPI) Then Pr_IPI = 0
            If Not IsNumeric(Nr_Margem_ST) Then Nr_Margem_ST = 0

            ' "Standard" gives two decimals with thousands grouping, e.g. 1234.5 becomes
            ' "1,234.50" in an en-US culture.
            txt_VlMargem.Text = Format(txt_VlMargem.Text, "Standard")
            txt_PrComissao.Text = Format(txt_PrComissao.Text, "Standard")
            txt_PrLucroEstimado.Text = Format(txt_PrLucroEstimado.Text, "Standard")
            txt_PrLucroMinimoEstimado.Text = Format(txt_PrLucroMinimoEstimado.Text, "Standard")
            txt_VlBase_Tabela.Text = Format(txt_VlBase_Tabela.Text, "Standard")
            txt_VlMinimo_Tabela.Text = Format(txt_VlMinimo_Tabela.Text, "Standard")
            ed_VlCusto.Text = Format(ed_VlCusto.Text, "Standard")
            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")

            ' Profit columns of the grid display as N2, two decimals with grouping, whatever
            ' precision the data has.
            dgv_Detalhamento.Columns("NR_LUCRO_ESTIMADO").DefaultCellStyle.Format = "N2"
            dgv_Detalhamento.Columns("NR_LUCRO_ESTIMADO_TABELA_PRECOS").DefaultCellStyle.Format = "N2"
            dgv_Detalhamento.Columns("NR_LUCRO_MINIMO_ESTIMADO").DefaultCellStyle.Format = "N2"
            dgv_Detalhamento.Columns("NR_LUCRO_MINIMO_ESTIMADO_TABELA_PRECOS").DefaultCellStyle.Format = "N2"

            ' The unit price uses 0 to 7 decimals according to Numero_Casas_Decimais_Vl_Unitario,
            ' e.g. 1234.56 becomes "1,234.560" with 3 and "1235" with 0. Any value outside 0 to 7
            ' matches no case and leaves the text unformatted.
            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#0")
                Case 1
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#0.0")
                Case 2
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,##0.00")
                Case 3
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,###0.000")
                Case 4
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,####0.0000")
                Case 5
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#####0.00000")
                Case 6
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,######0.000000")
                Case 7
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#######0.0000000")
            End Select
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
