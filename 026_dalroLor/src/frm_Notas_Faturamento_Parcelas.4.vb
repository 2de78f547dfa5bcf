' Shows and edits the installments of one billing entry, whose header values are copied from
' whichever parent invoice form is active. Localizar loads one installment, chosen by
' Codigo_Pesquisado and the entry code in ed_Lancamento, into the edit fields. It then calls
' Carrega_Totais_Parcelas, which sums the entry's installments and rebinds the grid through
' Carrega_Dat_Parcelas. Novo prepares the form for a new installment, first offering to save
' pending edits through Gravar. Every query reads the entry code from ed_Lancamento with CLng, so
' Carrega_Dados_Cabecalho must fill that box before the other methods run.
Imports nMivorio.Utils.Extensions
Partial Public Class frm_Notas_Faturamento_Parcelas
    Inherits System.Windows.Forms.Form

    ' Commands of Novo/Gravar (0 from the buttons, 2 after delete) and Controla_Botoes (1 new, 4 record shown).
    Private Enum Acao As Byte
        ''' <summary>
        ''' Codigo_Padrao and Alterar share the value 0, so Novo cannot tell them apart and takes
        ''' the button path for either.
        ''' </summary>
        Codigo_Padrao = 0
        Alterar = 0
        Novo_Registro = 1
        Limpar_Campos = 2
        ''' <summary>
        ''' Sent to Controla_Botoes after every Localizar call, whether or not a row was found.
        ''' </summary>
        Localizar_Parcela = 4
    End Enum

#Region "Variáveis Locais"

#End Region

#Region "Procedimentos"

    ''' <summary>
    ''' Loads the installment whose Num_Contador is Codigo_Pesquisado within the current entry, then
    ''' refreshes the totals and the grid.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' Zero means no pending search, so the fields keep their current content.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Localizando Dados..."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim SQL As String

            With TbNotaFaturamentoParcelas
                ' State 1 is the ADO open state, and an ADO recordset must be closed before it can
                ' be opened again.
                If .State = 1 Then .Close()

                ' CLng raises an error if ed_Lancamento is empty or not numeric, and that error
                ' goes to the Catch block.
                SQL = "SELECT * FROM Tb_Notas_Faturamento_Parcelas WHERE Num_Contador = " & Codigo_Pesquisado & " AND Cod_Lancamento = " & CLng(Me.ed_Lancamento.Text) & ""

                ' Cursor type 2 and lock type 2 are ADO's dynamic cursor and pessimistic lock, and
                ' the omitted connection means the recordset's existing ActiveConnection is used.
                .Open(SQL, , 2, 2)

            End With
            ' The search code is cleared before the result is checked, so a later call does not
            ' repeat this lookup.
            Codigo_Pesquisado = 0

            SQL = String.Empty

            ' When no row matches, the buttons are still switched to the record-shown state, but
            ' no field is filled.
            If TbNotaFaturamentoParcelas.RecordCount <= 0 Then

                Call Controla_Botoes(Acao.Localizar_Parcela)

                Call Loading_Fim(False)

                Exit Sub

            End If

            ' Each value is copied only if it passes IsNumeric or IsDate, so a null or malformed
            ' column leaves the control's previous text in place.
            If IsNumeric(TbNotaFaturamentoParcelas.Fields("Num_Contador").Value) Then Me.lbl_ID.Text = TbNotaFaturamentoParcelas.Fields("Num_Contador").Value

            If IsNumeric(TbNotaFaturamentoParcelas.Fields("Cod_Carteira").Value) Then Me.txt_Carteira.Text = TbNotaFaturamentoParcelas.Fields("Cod_Carteira").Value

            If IsNumeric(TbNotaFaturamentoParcelas.Fields("Nr_Parcela").Value) Then Me.ed_NrParcela.Text = TbNotaFaturamentoParcelas.Fields("Nr_Parcela").Value

            If IsNumeric(TbNotaFaturamentoParcelas.Fields("Vl_Parcela").Value) Then Me.txt_VlParcela.Text = TbNotaFaturamentoParcelas.Fields("Vl_Parcela").Value

            If IsDate(TbNotaFaturamentoParcelas.Fields("Dt_Vencimento").Value) Then Me.txt_DtVencimento.Text = TbNotaFaturamentoParcelas.Fields("Dt_Vencimento").Value

            If IsDate(TbNotaFaturamentoParcelas.Fields("Dt_Cadastro").Value) Then Me.lbl_DtCadastro.Text = TbNotaFaturamentoParcelas.Fields("Dt_Cadastro").Value

            If IsDate(TbNotaFaturamentoParcelas.Fields("Dt_Atualizacao").Value) Then Me.lbl_DtAtualizacao.Text = TbNotaFaturamentoParcelas.Fields("Dt_Atualizacao").Value

            ' Copied from the text box after the load, so it holds the installment value as it was
            ' shown before any edit.
            Vl_Parcela_Localizada = Me.txt_VlParcela.Text

            'Datas
            Me.dtp_Vencimento.Value = txt_DtVencimento.Text

            Me.st_Status.Text = "Carregando detalhes..."

            Application.DoEvents()

            'Cadastro
            If Not IsDBNull(TbNotaFaturamentoParcelas.Fields("Cd_Usuario").Value) Then Me.lbl_Usuario.Text = TbNotaFaturamentoParcelas.Fields("Cd_Usuario").Value

            'Alteracao
            If Not IsDBNull(TbNotaFaturamentoParcelas.Fields("Cd_UsuarioAt").Value) Then Me.lbl_UsuarioAt.Text = TbNotaFaturamentoParcelas.Fields("Cd_UsuarioAt").Value

            ' The Ds_Carteira column overwrites the description set from the header by
            ' Carrega_Dados_Cabecalho.
            If Not IsDBNull(TbNotaFaturamentoParcelas.Fields("Ds_Carteira").Value) Then Me.lbl_Carteira.Text = TbNotaFaturamentoParcelas.Fields("Ds_Carteira").Value

            ' The loading indicator started above is ended inside Carrega_Dat_Parcelas, which this
            ' call reaches.
            Call Carrega_Totais_Parcelas()

            Call Controla_Botoes(Acao.Localizar_Parcela)

            frm_Principal.st_Status.Text = cp_Nomes_Colunas

        Catch ex As Exception

            ' The error is reported with the method name and not rethrown, so the caller carries
            ' on.
            Trata_Erros(ex.Message & vbNewLine & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub
    ''' <summary>
    ''' Resets the form for a new installment, with Comando deciding whether pending edits are
    ''' offered for saving or the open recordset is closed.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            ' A closed or cancelled entry accepts no new installments, so the method exits before
            ' anything on screen changes.
            If Me.Dados_Cabecalho.Cod_Status = cp_Fechado Or Me.Dados_Cabecalho.Cod_Status = cp_Cancelado Then

                Exit Sub

            End If

            Me.st_Status.Text = "Inserindo nova Parcel"

            Application.DoEvents()

            If Comando = Acao.Codigo_Padrao Then

                If Me.btn_Novo.Enabled = False Then Exit Sub

                ' A disabled Editar button is the condition for offering to save, and Gravar
                ' receives Alterar, which is 0.
                If Me.btn_Editar.Enabled = False Then

                    If MsgBox("Confirma as alterações feitas ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                        Call Gravar(Acao.Alterar)

                    End If

                End If

            End If

            If Comando = Acao.Limpar_Campos Then

                ' Closes the located row's recordset so it is not left open after the fields are
                ' cleared.
                If TbNotaFaturamentoParcelas.State = 1 Then TbNotaFaturamentoParcelas.Close()

            End If

            Call Type_Cast(Me)

            Call Formata_Campos()

            Call Controla_Botoes(Acao.Novo_Registro)

            Me.st_Status.Text = cp_Nomes_Colunas

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub
    ''' <summary>
    ''' Copies the parent entry's header into Dados_Cabecalho and shows it in this form's read-only
    ''' fields.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Carregando dados do lançamento..."

            Application.DoEvents()

            ' frm_Detalhamento picks the source form: the NFS-e form for the NFS type, the general
            ' billing form for any other value.
            Select Case frm_Detalhamento

                Case Is = cp_frm_Notas_Faturamento_Tipo_NFS

                    With frm_Notas_Faturamento_NFSe

                        Me.Dados_Cabecalho.Cod_Lancamento = frm_Notas_Faturamento_NFSe.lbl_Cod
                        Me.Dados_Cabecalho.Cod_Entidade = frm_Notas_Faturamento_NFSe.txt_Cliente
                        Me.Dados_Cabecalho.Ds_Entidade = frm_Notas_Faturamento_NFSe.lbl_Cliente
                        ' Here both statuses are parsed from the status text boxes into enums,
                        ' whereas the Case Else branch reads them from the form's status fields.
                        Me.Dados_Cabecalho.Cod_Status = frm_Notas_Faturamento_NFSe.ed_Status.Text.ToInt().ToEnum(Of Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento)(0).Value
                        Me.Dados_Cabecalho.Cod_Status_NFE = frm_Notas_Faturamento_NFSe.ed_Status_NFE.Text.ToInt().ToEnum(Of Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusNfe)(0).Value
                        Me.Dados_Cabecalho.Nr_Documento = frm_Notas_Faturamento_NFSe.ed_Documento
                        Me.Dados_Cabecalho.Dt_Emissao = frm_Notas_Faturamento_NFSe.txt_DtEmissao
                        Me.Dados_Cabecalho.Ds_Usuario = frm_Notas_Faturamento_NFSe.lbl_Usuario
                        Me.Dados_Cabecalho.Cod_Carteira = frm_Notas_Faturamento_NFSe.txt_Carteira
                        Me.Dados_Cabecalho.Ds_Carteira = frm_Notas_Faturamento_NFSe.lbl_Carteira
                        Me.Dados_Cabecalho.Cod_Forma_Pagamento = frm_Notas_Faturamento_NFSe.txt_FrPagto
                        Me.Dados_Cabecalho.Ds_Forma_Pagamento = frm_Notas_Faturamento_NFSe.lbl_FrPagto
                        Me.Dados_Cabecalho.Vl_Total = frm_Notas_Faturamento_NFSe.ed_VlTotalNF
                        Me.Dados_Cabecalho.Vl_Retencoes = frm_Notas_Faturamento_NFSe.ed_VlRetencoes
                        Me.Dados_Cabecalho.Vl_Retencoes_Produtos = frm_Notas_Faturamento_NFSe.ed_VlRetencoes_Produtos

                    End With

                Case Else

                    With frm_Notas_Faturamento

                        Me.Dados_Cabecalho.Cod_Lancamento = frm_Notas_Faturamento.lbl_Cod
                        Me.Dados_Cabecalho.Cod_Entidade = frm_Notas_Faturamento.txt_Cliente
                        Me.Dados_Cabecalho.Ds_Entidade = frm_Notas_Faturamento.lbl_Cliente
                        Me.Dados_Cabecalho.Cod_Status = frm_Notas_Faturamento._statusLancamento
                        Me.Dados_Cabecalho.Cod_Status_NFE = frm_Notas_Faturamento._statusNfe
                        Me.Dados_Cabecalho.Nr_Documento = frm_Notas_Faturamento.ed_Documento
                        ' Ds_Especie, currency, quotation, ICMS, IPI, freight and Cd_Convenio are
                        ' assigned only in this branch.
                        Me.Dados_Cabecalho.Ds_Especie = frm_Notas_Faturamento.txt_Especie
                        Me.Dados_Cabecalho.Dt_Emissao = frm_Notas_Faturamento.txt_DtEmissao
                        Me.Dados_Cabecalho.Ds_Usuario = frm_Notas_Faturamento.lbl_Usuario
                        Me.Dados_Cabecalho.Cod_Carteira = frm_Notas_Faturamento.txt_Carteira
                        Me.Dados_Cabecalho.Ds_Carteira = frm_Notas_Faturamento.lbl_Carteira
                        Me.Dados_Cabecalho.Cod_Forma_Pagamento = frm_Notas_Faturamento.txt_FrPagto
                        Me.Dados_Cabecalho.Ds_Forma_Pagamento = frm_Notas_Faturamento.lbl_FrPagto
                        Me.Dados_Cabecalho.Vl_Total = frm_Notas_Faturamento.ed_VlTotalNF
                        Me.Dados_Cabecalho.Cod_Moeda = frm_Notas_Faturamento.txt_Moeda
                        Me.Dados_Cabecalho.Vl_Cotacao = frm_Notas_Faturamento.txt_VlCotacao
                        Me.Dados_Cabecalho.Vl_ICMS = frm_Notas_Faturamento.ed_VlICMS
                        Me.Dados_Cabecalho.Vl_ICMS_ST = frm_Notas_Faturamento.ed_VlICMS_Subst
                        Me.Dados_Cabecalho.Vl_IPI = frm_Notas_Faturamento.ed_VlIPI
                        Me.Dados_Cabecalho.Vl_Frete = frm_Notas_Faturamento.txt_VlFrete_NF
                        Me.Dados_Cabecalho.Vl_Retencoes = frm_Notas_Faturamento.ed_VlRetencoes
                        Me.Dados_Cabecalho.Vl_Retencoes_Produtos = frm_Notas_Faturamento.ed_VlRetencoes_Produtos
                        Me.Dados_Cabecalho.Cd_Convenio = frm_Notas_Faturamento.lbl_Convenio

                    End With

            End Select

            ' The Dados_Cabecalho members are assigned controls above, so their current Text is
            ' read here.
            Me.ed_Lancamento.Text = Me.Dados_Cabecalho.Cod_Lancamento.Text

            Me.ed_Cliente.Text = Me.Dados_Cabecalho.Cod_Entidade.Text
            Me.lab_Cliente.Text = Me.Dados_Cabecalho.Ds_Entidade.Text

            Me.ed_Documento.Text = Me.Dados_Cabecalho.Nr_Documento.Text
            Me.ed_Especie.Text = Me.Dados_Cabecalho.Ds_Especie.Text
            Me.ed_DtEmissao.Text = Me.Dados_Cabecalho.Dt_Emissao.Text

            Me.ed_Usuario.Text = Me.Dados_Cabecalho.Ds_Usuario.Text()

            Me.ed_Carteira.Text = Me.Dados_Cabecalho.Cod_Carteira.Text
            Me.lab_Carteira.Text = Me.Dados_Cabecalho.Ds_Carteira.Text

            Me.ed_FrPagto.Text = Me.Dados_Cabecalho.Cod_Forma_Pagamento.Text
            Me.lab_FrPagto.Text = Me.Dados_Cabecalho.Ds_Forma_Pagamento.Text

            Me.ed_VlLancamento.Text = Me.Dados_Cabecalho.Vl_Total.Text

            ' The header's wallet is also copied into the installment's own wallet fields as their
            ' starting value.
            Me.txt_Carteira.Text = Me.Dados_Cabecalho.Cod_Carteira.Text
            Me.lbl_Carteira.Text = Me.Dados_Cabecalho.Ds_Carteira.Text

            Me.st_Status.Text = cp_Nomes_Colunas

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub
    ''' <summary>
    ''' Shows the sum of all installments of the entry in ed_VlTotal, then reloads the grid and
    ''' reapplies field formatting.
    ''' </summary>
    Private Sub Carrega_Totais_Parcelas()

        Try

            st_Status.Text = "Totalizando lançamento..."

            Application.DoEvents()

            Dim SQL As String

            ' An empty Source means the totals recordset has never been opened. The entry code is
            ' therefore fixed in its SQL on the first call, and later calls only requery that same
            ' statement.
            If TbNotaFaturamento_Total.Source = "" Then

                With TbNotaFaturamento_Total

                    If .State = 1 Then .Close()

                    SQL = "SELECT SUM(Vl_Parcela) AS Vl_Total FROM Tb_Notas_Faturamento_Parcelas WHERE Cod_Lancamento = " & CLng(Me.ed_Lancamento.Text) & ""

                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbNotaFaturamento_Total, SQL)

                    SQL = String.Empty

                End With

            End If

            With TbNotaFaturamento_Total

                ' Requery reruns the stored SUM query, so the total also covers installments saved
                ' since the first open.
                .Requery(-1)

                ' SUM returns a single row, so the first row holds the whole total.
                Me.ed_VlTotal.Text = .Fields("Vl_Total").Value

            End With

            Call Carrega_Dat_Parcelas()

            Call Formata_Campos()

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub
    ''' <summary>
    ''' Rebinds the grid and navigation bar to a fresh DataSet of the entry's installments, ordered
    ''' by number, and selects the row of the installment in ed_NrParcela.
    ''' </summary>
    Private Sub Carrega_Dat_Parcelas()

        Try

            Dim Dat_Parcela As New DataSet
            Dim BindingSource As New BindingSource

            Dim strSQL As String = " SELECT * FROM Tb_Notas_Faturamento_Parcelas WHERE Cod_Lancamento = " & CLng(Me.ed_Lancamento.Text) & " ORDER BY Nr_Parcela ASC"

            Me.st_Status.Text = "Tabela assistência"

            Application.DoEvents()

            Call Loading_Inicia(False)

            ' The grid data goes through OLE DB with the same connection string as the ADO
            ' connection, apart from the recordsets used by Localizar.
            Dim Dat_Adapter As New System.Data.OleDb.OleDbDataAdapter(strSQL, CnBanco.ConnectionString)

            Dim Cont As Integer = Dat_Adapter.Fill(Dat_Parcela, "Tb_Notas_Faturamento_Parcelas")

            ' A new BindingSource is created each call, so the grid and Nav_Bar share one position
            ' over the same table.
            BindingSource.DataSource = Dat_Parcela
            BindingSource.DataMember = Dat_Parcela.Tables("Tb_Notas_Faturamento_Parcelas").TableName

            Me.Nav_Bar.BindingSource = BindingSource
            Me.dgv_Detalhamento.DataSource = BindingSource

            If Me.dgv_Detalhamento.RowCount = 0 Then

                Me.st_Status.Text = "Tabela de resultado sem registros."

            Else

                If Me.dgv_Detalhamento.RowCount > 0 Then

                    ' Clears the default selection so only the matched installment row ends up
                    ' selected.
                    Me.dgv_Detalhamento.ClearSelection()

                    If IsNumeric(Me.ed_NrParcela.Text) Then

                        ' Installment number n maps to grid row n-1, since rows are sorted by
                        ' Nr_Parcela. With 3 rows, "2" selects index 1, and "5" exceeds the count
                        ' and selects the last row, index 2.
                        If Me.ed_NrParcela.Text > Me.dgv_Detalhamento.RowCount Then

                            Me.dgv_Detalhamento.Rows(Me.dgv_Detalhamento.RowCount - 1).Selected = True

                        Else

                            Me.dgv_Detalhamento.Rows(Me.ed_NrParcela.Text - 1).Selected = True

                        End If

                    End If

                    Me.dgv_Detalhamento.Focus()

                End If

            End If

            ' Ends the loading indicator that this method and Localizar start.
            Call Loading_Fim(False)

            strSQL = String.Empty

            Me.st_Status.Text = cp_Nomes_Colunas

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try


    End Sub

#End Region



End Class
