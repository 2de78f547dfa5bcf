' Loads one instalment of a receivable into the edit fields, resets the form for a new instalment,
' copies the title header from the frm_Financeiro_Titulos_AReceber form, and shows the instalment
' total and grid. It also runs the checks used before saving or deleting: existing payments,
' grouping, the sales-force integration, the payment service's slip, and whether the instalments
' still add up to the title value. Nearly every query casts ed_Lancamento.Text with CLng, so
' Carrega_Dados_Cabecalho must have filled it with the numeric title code first; non-numeric text
' throws and goes to Trata_Erros. Localizar calls Carrega_Totais_Parcelas, which calls
' Carrega_Grid_Parcelas and then Formata_Campos. The methods share the TbTitulos_AReceberParcelas
' recordset and form-level values that Gravar reads later: the due date, the remittance flag and
' the value as read.
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Integracoes.PagarMe
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio.Financeiro

Partial Public Class frm_Financeiro_Titulos_AReceber_Parcelas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the instalment numbered Codigo_Pesquisado of the receivable in ed_Lancamento into the
    ''' edit fields, then refreshes the total and the grid.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' With VB's = operator, Nothing matches the default value of Codigo_Pesquisado's type,
            ' so an unset search code returns before the status bar or loading indicator is
            ' touched.
            If Codigo_Pesquisado = Nothing Then Exit Sub

            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            ' When a record is found, this indicator is closed by the Loading_Fim call inside
            ' Carrega_Grid_Parcelas, which is reached through Carrega_Totais_Parcelas.
            Call Loading_Inicia(False)

            Dim Sql As String
            With TbTitulos_AReceberParcelas
                If .State = 1 Then .Close()
                Sql = "SELECT CD_LANCAMENTO, CD_ID, CD_USUARIO, DS_LOGIN, CD_USUARIOAT, DS_LOGINAT, DS_OBS, CD_CARTEIRA, " &
                      "DT_CADASTRO, DT_ATUALIZACAO, DT_VENCIMENTO, NR_PARCELA, VL_PARCELA, VL_PARCELA_MOEDA, DS_BORDERO, " &
                      "X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO, X_GEROU_REMESSA, CD_CAIXA " &
                      "FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " &
                      "WHERE (NR_PARCELA = " & Codigo_Pesquisado & ") AND (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ")"
                ' A dynamic cursor with pessimistic locking opens the row for editing through this
                ' recordset.
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The search code is cleared as soon as it has been used, so a repeated call
                ' without a new search exits at the first check.
                Codigo_Pesquisado = Nothing
                Sql = String.Empty

                ' ADO gives -1 when the provider cannot count the rows, so this test also treats
                ' that case as no record and ends the loading indicator.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Each field is copied only when the column holds a number, text or date of the
                ' expected kind, so a NULL column leaves its control unchanged.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("NR_PARCELA").Value) Then ed_NrParcela.Text = .Fields("NR_PARCELA").Value
                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                    txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                    ' A wallet code with no matching description yields the default "".
                    lbl_Carteira.Text = retornarValorConsulta(Of String)("SELECT DS_CARTEIRA FROM TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & CLng(txt_Carteira.Text), "", False)
                End If
                If IsNumeric(.Fields("CD_CAIXA").Value) Then
                    txtCaixa.Text = .Fields("CD_CAIXA").Value
                    lblCaixa.Text = ObterDescricaoCaixa(.Fields("CD_CAIXA").Value)
                End If
                If IsNumeric(.Fields("VL_PARCELA").Value) Then txt_VlParcela.Text = .Fields("VL_PARCELA").Value
                If IsNumeric(.Fields("VL_PARCELA_MOEDA").Value) Then txt_VlParcela_Moeda.Text = .Fields("VL_PARCELA_MOEDA").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If Not IsDBNull(.Fields("DS_BORDERO").Value) Then txt_NumeroBordero.Text = .Fields("DS_BORDERO").Value
                If IsDate(.Fields("DT_VENCIMENTO").Value) Then
                    ' The text box shows the date with day and month padded to two digits, and the
                    ' picker gets the same date.
                    txt_DtVencimento.Text = Format(CDate(.Fields("DT_VENCIMENTO").Value), "dd/MM/yyyy")
                    dtp_Vencimento.Value = CDate(.Fields("DT_VENCIMENTO").Value)
                    ' Gravar compares the typed due date with this one to offer the change-of-due-date
                    ' occurrence for a title already sent in a remittance.
                    Dt_Vencimento_Parcelas = CDate(.Fields("DT_VENCIMENTO").Value)
                End If
                ' AndAlso keeps CInt away from NULL. A value of 1 gives True, while 0, NULL or
                ' non-numeric content gives False.
                X_Gerou_Remessa_Parcelas = IsNumeric(.Fields("X_GEROU_REMESSA").Value) AndAlso CInt(.Fields("X_GEROU_REMESSA").Value) = 1
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                ' Kept as read, before Formata_Campos, for the spread of a changed value over the
                ' other instalments.
                Vl_Parcela_Localizada = txt_VlParcela.Text
            End With

            Call Carrega_Totais_Parcelas()
            ' Mode 4 is the button state used after a load; Novo uses mode 1.
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 comes from the user and offers to save an edit in progress first; Comando 2 also
    ''' closes the instalment recordset. The form is then reset for a new instalment.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                ' A disabled btn_Novo ends a user request at once. A disabled btn_Editar is taken
                ' to mean an edit is in progress.
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    ' On Yes the pending edit is saved through Gravar(0) before the fields are
                    ' reset. On No it is discarded.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If
            If Comando = 2 Then
                ' State 1 is ADO's open state. The recordset is closed only when this mode asks
                ' for it.
                If TbTitulos_AReceberParcelas.State = 1 Then TbTitulos_AReceberParcelas.Close()
            End If
            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the receivable's header from the frm_Financeiro_Titulos_AReceber instance, which must
    ''' already hold the title.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            ' lbl_Cod supplies the title code that every later query in this form converts with
            ' CLng.
            ed_Lancamento.Text = frm_Financeiro_Titulos_AReceber.lbl_Cod.Text
            ed_Cliente.Text = frm_Financeiro_Titulos_AReceber.txt_Cliente.Text
            lab_Cliente.Text = frm_Financeiro_Titulos_AReceber.lbl_Cliente.Text
            ed_Documento.Text = frm_Financeiro_Titulos_AReceber.txt_Documento.Text
            ed_Especie.Text = frm_Financeiro_Titulos_AReceber.txt_Especie.Text
            ed_DtEntrada.Text = frm_Financeiro_Titulos_AReceber.txt_DtLancamento.Text
            ed_Usuario.Text = frm_Financeiro_Titulos_AReceber.lbl_Usuario.Text
            ed_Carteira.Text = frm_Financeiro_Titulos_AReceber.txt_Carteira.Text
            lab_Carteira.Text = frm_Financeiro_Titulos_AReceber.lbl_Carteira.Text
            ed_FrPagto.Text = frm_Financeiro_Titulos_AReceber.txt_FrPagto.Text
            lab_FrPagto.Text = frm_Financeiro_Titulos_AReceber.lbl_FrPagto.Text
            ed_VlLancamento.Text = frm_Financeiro_Titulos_AReceber.txt_VlTitulo.Text
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the sum of all instalments of the receivable and then reloads the grid.
    ''' </summary>
    Private Sub Carrega_Totais_Parcelas()
        Try
            st_Status.Text = "Aguarde... Atualizando Totais do Título."
            Application.DoEvents()
            With TbTitulos_AReceber_Total
                If .State = 1 Then .Close()
                ' ISNULL(SUM, 0) makes a title with no instalments show 0 instead of NULL, so the
                ' assignment below still gets a value.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTitulos_AReceber_Total,
                                     "SELECT ISNULL(SUM(VL_PARCELA),0) AS VL_TOTAL FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ")")
                ed_VlTotal.Text = .Fields("VL_TOTAL").Value
            End With
            ' The grid is reloaded before Formata_Campos runs, so the grid is refreshed before the
            ' fields are formatted.
            Call Carrega_Grid_Parcelas()
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Binds every instalment of the receivable, ordered by number, to the grid and navigation bar,
    ''' then selects the current instalment.
    ''' </summary>
    Private Sub Carrega_Grid_Parcelas()
        Try
            Dim ds As New DataSet
            Dim bs As New BindingSource
            Dim Sql As String = "SELECT CD_LANCAMENTO, NR_PARCELA, DT_VENCIMENTO, VL_PARCELA, X_GEROU_REMESSA, DS_LOGIN_REMESSA, " &
                                "DT_GERACAO_REMESSA, DS_CONVENIO, X_BOLETO_AGRUPADO, DT_CADASTRO, DT_ATUALIZACAO, DS_LOGIN, DS_LOGINAT " &
                                "FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " &
                                "WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ") ORDER BY NR_PARCELA"
            st_Status.Text = "Aguarde... Pesquisando Parcelas."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(Sql, ds, "SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", 0)
            bs.DataSource = ds
            ' Set_Data_Pesquisa fills a table under the name passed to it, and the binding uses
            ' that same table as its member.
            bs.DataMember = ds.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS").TableName
            Nav_Bar.BindingSource = bs
            dgv_Detalhamento.DataSource = bs
            ' An empty grid only sets the status text. The loading indicator is still closed
            ' below.
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                dgv_Detalhamento.ClearSelection()
                If IsNumeric(ed_NrParcela.Text) Then
                    ' The instalment number is used as a 1-based row index into rows ordered by
                    ' NR_PARCELA. Instalment 3 selects row index 2. Instalment 7 in a five-row
                    ' grid is past the end, so the last row, index 4, is selected.
                    If CInt(ed_NrParcela.Text) > dgv_Detalhamento.RowCount Then
                        dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                    Else
                        dgv_Detalhamento.Rows(CInt(ed_NrParcela.Text) - 1).Selected = True
                    End If
                End If
                dgv_Detalhamento.Focus()
                st_Status.Text = "Pronto."
            End If
            ' This closes the indicator opened above and the one left open by Localizar.
            Call Loading_Fim(False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' True when a payment exists: for the whole title with X_Multiplo, else for the instalment in
    ''' ed_NrParcela. A non-numeric title returns False without querying.
    ''' </summary>
    Private Function Get_Baixa(Optional ByVal X_Multiplo As Boolean = False) As Boolean
        Try
            If Not IsNumeric(ed_Lancamento.Text) Then Return False
            st_Status.Text = "Aguarde... Pesquisando se Existe Baixa do Lançamento."
            Application.DoEvents()
            Dim Sql As String = "SELECT COUNT(*) FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ")"
            ' Without X_Multiplo the count is limited to the current instalment. Non-numeric
            ' ed_NrParcela text makes CLng throw, and the function returns False after
            ' Trata_Erros.
            If Not X_Multiplo Then Sql &= " AND (NR_PARCELA = " & CLng(ed_NrParcela.Text) & ")"
            Dim Total As Integer = retornarValorConsulta(Of Integer)(Sql, 0, True)
            st_Status.Text = "Pronto."
            Return Total > 0
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
        ' Reached after a handled error, so a failed query reports that no payment was found.
        Return False
    End Function

    Private Function IsMensagemConfirmada(ByVal mensagem As String) As Boolean
        ' DefaultButton2 makes No the default, so pressing Enter declines.
        Return MsgBox(mensagem, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes
    End Function

    ''' <summary>
    ''' The name of the cash register (an account of TBL_FINANCEIRO_CONTA_CORRENTE), "" when none
    ''' matches.
    ''' </summary>
    Private Function ObterDescricaoCaixa(ByVal codigoCaixa As Object) As String
        ' The code is converted with CInt. No matching cash register gives "".
        Dim caixa = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia()).ObterCaixaPessoaSelecionado(CInt(codigoCaixa))
        Return If(caixa Is Nothing, "", caixa.Descricao)
    End Function

    ''' <summary>
    ''' The group code of the receivable's first instalment, 0 when there is none.
    ''' </summary>
    Private Function BuscarCodigoLancamentoAgrupado() As Integer
        ' TOP 1 ordered by NR_PARCELA takes the lowest-numbered instalment. ISNULL turns a missing
        ' group into 0, and a title with no rows returns the default 0.
        Return retornarValorConsulta(Of Integer)("SELECT TOP 1 ISNULL(CD_LANCAMENTO_AGRUPADO, 0) FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & " ORDER BY NR_PARCELA", 0, False)
    End Function

    ''' <summary>
    ''' True when the receivable, or the title it is grouped into, has instalments linked to the
    ''' sales-force integration in the session branch.
    ''' </summary>
    Private Function AnyTitulosIntegradosApiMercos(ByVal codigoLancamentoAgrupado As Integer) As Boolean
        ' The service is created on the first call and reused by later calls.
        If _buscaFinanceiroServico Is Nothing Then _buscaFinanceiroServico = New BuscaFinanceiroServico(IoC.Kernel.Get(Of BancoContexto)())
        ' OrElse queries the grouped title only when the title itself has no integrated
        ' instalments and the group code is above 0.
        Return _buscaFinanceiroServico.BuscarTituloAReceberParcelasIntegracaoApi(CInt(ed_Lancamento.Text), CInt(Codigo_Filial)).Any() OrElse
               (codigoLancamentoAgrupado > 0 AndAlso _buscaFinanceiroServico.BuscarTituloAReceberParcelasIntegracaoApi(codigoLancamentoAgrupado, CInt(Codigo_Filial)).Any())
    End Function

    ''' <summary>
    ''' Asks the payment service whether the instalment's slip may still be changed or deleted. Its
    ''' messages are shown together and True is returned, which stops the caller.
    ''' </summary>
    Private Function VerificarParcelaPagarme(ByVal codigoLancamento As Integer, ByVal codigoParcela As Integer, ByVal ehExclusao As Boolean, ByVal ehExclusaoMultipla As Boolean) As Boolean
        Try
            ' A new service is built on each call, from the session company and branch.
            integracaoPagarMeServico = New IntegracaoPagarMeServico(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, RepositorioBaseEmpresarial.ObterInstancia())
            Dim mensagem As String = ""
            ' Each message from the service becomes its own line, so two messages give two lines.
            For Each item In integracaoPagarMeServico.VerificarBoletoEstaPago(codigoParcela, ehExclusaoMultipla)
                mensagem &= item & vbCrLf
            Next
            If Not String.IsNullOrEmpty(mensagem) Then
                ' {2}{2} leaves a blank line between the heading and the messages. ehExclusao
                ' chooses the verb "excluir" or "alterar".
                MsgBox(String.Format("Não é possível {0} a parcela do lançamento {1}.{2}{2}{3}", If(ehExclusao, "excluir", "alterar"), codigoLancamento, vbCrLf, mensagem), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return True
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
        ' Both the no-message case and a handled error return False, and the caller then
        ' continues.
        Return False
    End Function

    ''' <summary>
    ''' After an instalment is saved, offers to spread the difference when the instalments no
    ''' longer add up to the title value.
    ''' </summary>
    Private Sub VerificarRecalcularParcelas()
        Try
            ' The sum is read from the base instalment table, and a title with no rows gives 0.
            Dim Vl_Total_Parcelas As Double = retornarValorConsulta(Of Double)("SELECT ISNULL(SUM(VL_PARCELA),0) FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ")", 0, False)
            Dim Vl_Titulo As Double = CDbl(frm_Financeiro_Titulos_AReceber.txt_VlTitulo.Text)
            ' Both sides are rounded to cents before comparing. Three instalments of 333.33
            ' (999.99) against a title of 1000.00 differ and lead to the prompt, while 99.999
            ' against 100.00 round equal and return.
            If Math.Round(Vl_Total_Parcelas, 2) = Math.Round(Vl_Titulo, 2) Then Exit Sub
            ' No is the default button, so the instalments are recalculated only after an explicit
            ' Yes.
            If MsgBox("A Soma das Parcelas (" & Format(Vl_Total_Parcelas, "Standard") & ") difere do Valor do Título (" & Format(Vl_Titulo, "Standard") & "). Recalcular as Parcelas?",
                      MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            ' The recalculation receives the title value and payment form from the parent form,
            ' together with this form's grid and status bar.
            Call Atualiza_Valor_Parcelas(Me, ed_Lancamento.Text, "0", frm_Financeiro_Titulos_AReceber.txt_VlTitulo.Text, "0", dgv_Detalhamento, st_Status, True, frm_Financeiro_Titulos_AReceber.txt_FrPagto.Text)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
