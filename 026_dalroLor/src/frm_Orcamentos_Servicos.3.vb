' Handles one service item of a quote on this form: loading a saved item into the edit controls,
' preparing a blank entry and refreshing the quote's item totals. Localizar reads the row chosen
' by the current quote number and the item code in Codigo_Pesquisado, fills the controls, then
' calls Carrega_Dados_Cabecalho and Carrega_Totais_Itens in that order. The order matters because
' the totals query reads ed_Orcamento, which the header load copies from the parent frm_Orcamentos
' form. Novo resets the fields but carries the department and subdepartment over to the new entry.
' TbOrcamentoServicos, TbOrcamento_Total and the parent form's controls are the state these
' routines share.
Imports ADODB

Partial Public Class frm_Orcamentos_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Aggregate row for the current quote: count and sums of ISS, total and discount. It is opened
    ''' once, while its Source is empty, and every later call only requeries the same SQL text.
    ''' </summary>
    Dim TbOrcamento_Total As ADODB.Recordset
    ''' <summary>
    ''' Set in Carrega_Dados_Cabecalho from the parent form's cotação text box and kept as raw text,
    ''' with no numeric conversion.
    ''' </summary>
    Dim Vl_Ultima_Cotacao As String

    Friend WithEvents lbl_Cliente As System.Windows.Forms.Label
    Friend WithEvents ed_TotalQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents ed_TotalVl_Servicos As System.Windows.Forms.TextBox
    Friend WithEvents ed_TotalVl_ISS As System.Windows.Forms.TextBox
    Friend WithEvents ed_Usuario As System.Windows.Forms.TextBox
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel

    Private Sub Localizar()
        Try
            ' Zero means no item has been chosen, so the routine leaves before touching the status
            ' bar or the controls.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' Lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Script As String
            With TbOrcamentoServicos
                ' State 1 is adStateOpen; an open recordset must be closed before Open can run a
                ' new query on it.
                If .State = 1 Then .Close()
                ' For example, quote label "150" and item 3 give WHERE (CD_ORCAMENTO = 150) AND
                ' (CD_ITEM = 3). CLng throws on a non-numeric label, and the Catch block then
                ' reports it.
                Script = ("SELECT * FROM DBO.SEL_ORCAMENTOS_SERVICOS WHERE (CD_ORCAMENTO = " & CLng(frm_Orcamentos.lbl_Cod.Text) & ") AND (CD_ITEM = " & CStr(Codigo_Pesquisado) & ")")
                ' The final -1 leaves the command type unspecified, so ADO decides how to treat
                ' the SQL text.
                .Open(Script, Type.Missing, ADODB.CursorTypeEnum.adOpenDynamic,
                      ADODB.LockTypeEnum.adLockPessimistic, -1)
            End With
            ' Cleared so that a later call without a new selection exits at the first check.
            Codigo_Pesquisado = 0
            Script = String.Empty

            '-----------------------------------------------------------------------------
            'VERIFICA SE A QUERY ESTA VAZIA | SE ESTIVER, SAI DA SUBROUTINA
            '-----------------------------------------------------------------------------
            If TbOrcamentoServicos.RecordCount <= 0 Then
                ' No row was found, so the buttons and the loading state are reset and the
                ' controls keep their current text. ADO reports -1 when it cannot count the rows,
                ' and that case also ends here.
                Controla_Botoes(4)
                Loading_Fim(False)
                Exit Sub
            End If

            ' Each column is copied only when it passes a numeric, date or non-null test, so a
            ' NULL column leaves its control's current text unchanged.
            If IsNumeric(TbOrcamentoServicos.Fields("CD_ID").Value) Then
                lbl_ID.Text = TbOrcamentoServicos.Fields("CD_ID").Value
            End If

            If IsNumeric(TbOrcamentoServicos.Fields("CD_ITEM").Value) Then
                ed_Item.Text = TbOrcamentoServicos.Fields("CD_ITEM").Value
            End If
            If IsNumeric(TbOrcamentoServicos.Fields("CD_SERVICO").Value) Then
                txt_Servico.Text = TbOrcamentoServicos.Fields("CD_SERVICO").Value
            End If
            If IsNumeric(TbOrcamentoServicos.Fields("NR_QUANTIDADE").Value) Then
                txt_NrQuantidade.Text = TbOrcamentoServicos.Fields("NR_QUANTIDADE").Value
            End If
            If IsNumeric(TbOrcamentoServicos.Fields("VL_UNITARIO").Value) Then
                txt_VlUnitario.Text = TbOrcamentoServicos.Fields("VL_UNITARIO").Value
            End If
            If IsNumeric(TbOrcamentoServicos.Fields("VL_TOTAL").Value) Then
                ed_VlTotal.Text = TbOrcamentoServicos.Fields("VL_TOTAL").Value
            End If
            If IsNumeric(TbOrcamentoServicos.Fields("AL_ISS").Value) Then
                txt_AliquotaISS.Text = TbOrcamentoServicos.Fields("AL_ISS").Value
            End If

            If IsNumeric(TbOrcamentoServicos.Fields("CD_TABELA_PRECO").Value) Then
                lbl_Tabela_Preco.Text = TbOrcamentoServicos.Fields("CD_TABELA_PRECO").Value
            End If
            If IsNumeric(TbOrcamentoServicos.Fields("CD_DEPARTAMENTO").Value) Then
                txt_Departamento.Text = TbOrcamentoServicos.Fields("CD_DEPARTAMENTO").Value
            End If
            If IsNumeric(TbOrcamentoServicos.Fields("CD_SUBDEPARTAMENTO").Value) Then
                txt_SubDepartamento.Text = TbOrcamentoServicos.Fields("CD_SUBDEPARTAMENTO").Value
            End If

            ' Free text needs only a NULL check, unlike the numeric columns above, which must also
            ' pass IsNumeric.
            If Not IsDBNull(TbOrcamentoServicos.Fields("DS_OBS").Value) Then txt_OBS.Text = TbOrcamentoServicos.Fields("DS_OBS").Value
            ' Dates go through IsDate, so a NULL or unparsable value leaves the status label
            ' unchanged.
            If IsDate(TbOrcamentoServicos.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = TbOrcamentoServicos.Fields("DT_CADASTRO").Value
            If IsDate(TbOrcamentoServicos.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = TbOrcamentoServicos.Fields("DT_ATUALIZACAO").Value

            If IsNumeric(TbOrcamentoServicos.Fields("VL_UNITARIO_MOEDA").Value) Then
                txt_VlUnitario_Moeda.Text = TbOrcamentoServicos.Fields("VL_UNITARIO_MOEDA").Value
            End If
            If IsNumeric(TbOrcamentoServicos.Fields("VL_TOTAL_MOEDA").Value) Then
                ed_VlTotal_Moeda.Text = TbOrcamentoServicos.Fields("VL_TOTAL_MOEDA").Value
            End If

            If IsNumeric(TbOrcamentoServicos.Fields("VL_DESCONTO").Value) Then txt_VlDesconto.Text = TbOrcamentoServicos.Fields("VL_DESCONTO").Value
            If IsNumeric(TbOrcamentoServicos.Fields("PR_DESCONTO").Value) Then txt_PrDesconto.Text = TbOrcamentoServicos.Fields("PR_DESCONTO").Value

            If IsNumeric(TbOrcamentoServicos.Fields("NR_ALTURA_ITEM").Value) Then
                lbl_NrAltura.Text = TbOrcamentoServicos.Fields("NR_ALTURA_ITEM").Value
            End If
            If IsNumeric(TbOrcamentoServicos.Fields("NR_LARGURA_ITEM").Value) Then
                lbl_NrLargura.Text = TbOrcamentoServicos.Fields("NR_LARGURA_ITEM").Value
            End If
            If IsNumeric(TbOrcamentoServicos.Fields("VL_M2").Value) Then
                lbl_NrMetro_Quadrado.Text = TbOrcamentoServicos.Fields("VL_M2").Value
            End If
            If IsNumeric(TbOrcamentoServicos.Fields("VL_M2_CALCULADO").Value) Then
                lbl_NrMetro_Quadrado_Calculado.Text = TbOrcamentoServicos.Fields("VL_M2_CALCULADO").Value
            End If

            ' The next group fills the description labels that sit beside the code fields filled
            ' above.
            st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            If Not IsDBNull(TbOrcamentoServicos.Fields("DS_LOGIN").Value) Then
                lbl_Usuario.Text = TbOrcamentoServicos.Fields("DS_LOGIN").Value
            End If
            If Not IsDBNull(TbOrcamentoServicos.Fields("DS_LOGINAT").Value) Then
                lbl_UsuarioAt.Text = TbOrcamentoServicos.Fields("DS_LOGINAT").Value
            End If
            If Not IsDBNull(TbOrcamentoServicos.Fields("DS_SERVICO").Value) Then
                lbl_Servico.Text = TbOrcamentoServicos.Fields("DS_SERVICO").Value
            End If
            If Not IsDBNull(TbOrcamentoServicos.Fields("DS_UNIDADE").Value) Then
                lbl_Unidade.Text = TbOrcamentoServicos.Fields("DS_UNIDADE").Value
            End If
            If Not IsDBNull(TbOrcamentoServicos.Fields("DS_TABELA_PRECO").Value) Then
                ' A stored name "Atacado" shows as "Venda Tabela de Preço: Atacado".
                lbl_Tabela_Preco_Nome.Text = "Venda Tabela de Preço: " & TbOrcamentoServicos.Fields("DS_TABELA_PRECO").Value
            End If
            If Not IsDBNull(TbOrcamentoServicos.Fields("DS_DEPARTAMENTO").Value) Then
                lbl_Departamento.Text = TbOrcamentoServicos.Fields("DS_DEPARTAMENTO").Value
            End If
            If Not IsDBNull(TbOrcamentoServicos.Fields("DS_SUBDEPARTAMENTO").Value) Then
                lbl_SubDepartamento.Text = TbOrcamentoServicos.Fields("DS_SUBDEPARTAMENTO").Value
            End If
            If IsNumeric(TbOrcamentoServicos.Fields("CD_OBRA").Value) Then
                txt_obra.Text = TbOrcamentoServicos.Fields("CD_OBRA").Value
            End If
            If Not IsDBNull(TbOrcamentoServicos.Fields("DS_OBRA").Value) Then
                lbl_obra.Text = TbOrcamentoServicos.Fields("DS_OBRA").Value
            End If
            '-----------------------------------------------------------------------------

            Carrega_Dados_Cabecalho()

            ' Runs after the header load because its query needs the quote number that
            ' Carrega_Dados_Cabecalho places in ed_Orcamento.
            Carrega_Totais_Itens()

            Controla_Botoes(4)
            Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The method name is found by reflection and appended to the error text, so the error
            ' report shows which routine failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is the user-driven path: it checks the button, the permission and an optional
    ''' save. Comando 2 closes the item recordset. Other values skip both blocks, and the shared
    ''' reset still runs for every value.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            ' This situação check runs for every Comando value, before the Comando branches.
            If Not ValidarEdicaoPermissaoSituacao("NOVO") Then Exit Sub

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                If Not ValidarPermissaoAdicionarAlterarItens() Then Exit Sub

                If Not btn_Editar.Enabled Then
                    ' A disabled btn_Editar is the case where the user is asked to save, and a Yes
                    ' answer runs Gravar(0) before the fields are reset.
                    If MsgBox("Salvar Registro?", vbQuestion + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbOrcamentoServicos.State = 1 Then
                    TbOrcamentoServicos.Close()
                End If
            End If

            '---------------------------------------------------------------------------------------------
            'RECUPERA VALORES
            Dim CD_VL_DEPARTAMENTO As String = txt_Departamento.Text
            ' The department codes and names are captured before the reset calls below run, so
            ' they can be put back afterwards.
            Dim DS_VL_DEPARTAMENTO As String = lbl_Departamento.Text
            Dim CD_VL_SUB_DEPARTAMENTO As String = txt_SubDepartamento.Text
            Dim DS_VL_SUB_DEPARTAMENTO As String = lbl_SubDepartamento.Text
            '---------------------------------------------------------------------------------------------

            Type_Cast(Me)

            Formata_Campos()

            ' Button state 1 is set here, after the reset. Localizar uses state 4.
            Controla_Botoes(1)

            '---------------------------------------------------------------------------------------------
            If IsNumeric(CD_VL_DEPARTAMENTO) Then
                ' The values are restored only when the saved code is numeric. For example, "12"
                ' comes back with its name, while a blank code stays as the reset left it.
                txt_Departamento.Text = CD_VL_DEPARTAMENTO
                lbl_Departamento.Text = DS_VL_DEPARTAMENTO
            End If

            If IsNumeric(CD_VL_SUB_DEPARTAMENTO) Then
                txt_SubDepartamento.Text = CD_VL_SUB_DEPARTAMENTO
                lbl_SubDepartamento.Text = DS_VL_SUB_DEPARTAMENTO
            End If
            '---------------------------------------------------------------------------------------------

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies header values from the parent frm_Orcamentos instance as they currently appear there,
    ''' so the parent form must already hold the quote.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Orcamento.Text = frm_Orcamentos.lbl_Cod.Text
            ed_Fornecedor.Text = frm_Orcamentos.txt_Cliente.Text
            lbl_Cliente.Text = frm_Orcamentos.txt_Cliente_Digitado.Text
            ed_DtEmissao.Text = frm_Orcamentos.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Orcamentos.lbl_Usuario.Text
            Vl_Ultima_Cotacao = frm_Orcamentos.txt_VlCotacao.Text

            If IsNumeric(frm_Orcamentos.txt_Vendedor_Indicador_Venda.Text) Then
                ' Cod_Vendedor_Indicador is overwritten only when the parent field is numeric. A
                ' blank or text value keeps whatever it held before.
                Cod_Vendedor_Indicador = frm_Orcamentos.txt_Vendedor_Indicador_Venda.Text
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Totais_Itens()
        Try
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            Dim Script As String
            ' The query is built and opened only on the first call, so the quote number in its
            ' WHERE clause is the one ed_Orcamento held at that time.
            If TbOrcamento_Total.Source = "" Then
                With TbOrcamento_Total
                    If .State = 1 Then .Close()
                    ' A quote with no items still returns one row, with a count of 0 and ISNULL
                    ' turning each empty SUM into 0, so the field reads below always find values.
                    Script = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE, ISNULL(SUM(VL_ISS),0) AS VL_ISS, ISNULL(SUM(VL_TOTAL),0) AS VL_SERVICOS, ISNULL(SUM(VL_DESCONTO),0) AS VL_DESCONTO FROM DBO.TBL_ORCAMENTOS_SERVICOS " &
                        "WHERE (CD_ORCAMENTO = " & CLng(ed_Orcamento.Text) & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbOrcamento_Total, Script)
                    Script = String.Empty
                End With
            End If
            With TbOrcamento_Total
                ' Requery runs the stored query again, so the totals reflect items saved since the
                ' last refresh.
                .Requery()
                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                ed_TotalVl_Servicos.Text = .Fields("VL_SERVICOS").Value
                ed_VlDesconto.Text = .Fields("VL_DESCONTO").Value
                ed_TotalVl_ISS.Text = .Fields("VL_ISS").Value
            End With

            ' The grid is refreshed after the totals, and Formata_Campos then formats the newly
            ' written total fields.
            Carrega_Grid_Itens()
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
