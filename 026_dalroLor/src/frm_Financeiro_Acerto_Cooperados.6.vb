' Settles a member's titles by writing one settlement row per item of a settlement model for every
' marked row in the payable and receivable grids, and offers checks, mark-all and unmark-all
' actions and an exit key for the same screen. GravarAPagar and GravarAReceber share a pattern:
' take the server date once, ask the model to compute amounts from the row balance, then open an
' ADO recordset, fill its fields and save it for each model item. Both write to the form-level
' text documentosGeradosObservacao; GravarAPagar resets it and GravarAReceber appends to it, so
' the payable write must run first for the text to list both sides. ValidarDados returns an empty
' string when the configuration, models, totals and searched entity are all acceptable, and a
' message otherwise.
Imports ADODB
Imports Mivorio.Bibliotecas.Procedures

Partial Public Class frm_Financeiro_Acerto_Cooperados
    Inherits System.Windows.Forms.Form

    Private Sub GravarAPagar()
        frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
        Application.DoEvents()

        Dim rst_Baixa As New Recordset
        Dim Sql As String
        Dim Cd_Item As String
        Dim Dt_Pagamento As String

        Dim i As Integer

        ' A client-side cursor is used so that RecordCount returns the real row count, which the
        ' AddNew test below relies on.
        rst_Baixa.CursorLocation = CursorLocationEnum.adUseClient
        rst_Baixa.ActiveConnection = CnBanco

        Try
            Cd_Item = 0
            'Capturar Data e Hora do Servidor.
            Dt_Pagamento = Busca_DataHora_Servidor(1)
            ' Restarts the shared list of generated documents, which each saved row then extends.
            documentosGeradosObservacao = "Documentos A Pagar:"

            ' Rows whose mark cell is DBNull are skipped before CBool runs, so an empty checkbox
            ' neither raises an error nor counts as marked.
            For i = 0 To dgv_Contas_APagar.RowCount - 1
                'Verifica se o Titulo Está Marcado para Baixa Total! Se Sim Começa Processo.
                If Not IsDBNull(dgv_Contas_APagar.Rows(i).Cells("X_BAIXAR_CP").Value) Then
                    If CBool(dgv_Contas_APagar.Rows(i).Cells("X_BAIXAR_CP").Value) = True Then

                        ' The row's outstanding balance is handed to the payable model, and the
                        ' per-item amounts read below as Vl_ABaixar come from this model.
                        ModeloBaixaAPagar.calcularPrBaixa(CDbl(dgv_Contas_APagar.Rows(i).Cells("VL_SALDO_CP").Value))

                        ' Items are written in ascending Cd_Item order, and ToList takes a
                        ' snapshot so the loop walks a fixed list.
                        For Each obj As Modelo_Baixa_Titulo_Itens In ModeloBaixaAPagar.Itens.OrderBy(Function(x) x.Cd_Item).ToList()

                            ' The current item is loaded before any field is filled, because
                            ' DS_OBS below is taken from the model's ToString.
                            ModeloBaixaAPagar.carregarItemAtual(obj.Cd_Item)

                            ' ADO raises an error when Open is called on a recordset that is
                            ' already open, so any recordset left from the previous item is closed
                            ' first.
                            If rst_Baixa.State = 1 Then rst_Baixa.Close()
                            'Tabela de Baixas Zerada
                            Sql = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS WHERE (CD_LANCAMENTO = 0)"
                            rst_Baixa.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                            Sql = String.Empty

                            'Lançamento de Baixas
                            If rst_Baixa.RecordCount <= 0 Then
                                ' AddNew, the creating user, origin 0 and a new Cd_Item from
                                ' Busca_MaxItem are only set when the query returned no rows.
                                rst_Baixa.AddNew()
                                rst_Baixa.Fields("CD_USUARIO").Value = Codigo_Usuario
                                rst_Baixa.Fields("CD_ORIGEM_DADOS").Value = 0
                                ' The item lookup is limited to this title's lancamento and
                                ' parcel, for example "CD_LANCAMENTO = 123 AND NR_PARCELA = 2".
                                Cd_Item = Busca_MaxItem("CD_ITEM", "TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS", "CD_LANCAMENTO = " & dgv_Contas_APagar.Rows(i).Cells("CD_LANCAMENTO_CP").Value & " AND NR_PARCELA = " & dgv_Contas_APagar.Rows(i).Cells("NR_PARCELA_CP").Value)
                            End If

                            rst_Baixa.Fields("CD_LANCAMENTO").Value = dgv_Contas_APagar.Rows(i).Cells("CD_LANCAMENTO_CP").Value
                            rst_Baixa.Fields("CD_EMPRESA").Value = Codigo_Empresa
                            rst_Baixa.Fields("CD_MOEDA").Value = obj.Cd_Moeda.ToString()
                            ' Every row saved in this call gets the same payment date, because it
                            ' is read from the server once before the loops.
                            rst_Baixa.Fields("DT_PAGAMENTO").Value = CStr(Dt_Pagamento)
                            rst_Baixa.Fields("CD_ITEM").Value = Cd_Item
                            rst_Baixa.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                            rst_Baixa.Fields("CD_CONTA_CORRENTE").Value = obj.Cd_Conta_Corrente.ToString()
                            rst_Baixa.Fields("CD_HISTORICO").Value = obj.Cd_Historico.ToString()
                            rst_Baixa.Fields("NR_PARCELA").Value = dgv_Contas_APagar.Rows(i).Cells("NR_PARCELA_CP").Value
                            rst_Baixa.Fields("VL_PAGAMENTO").Value = obj.Vl_ABaixar
                            ' The update timestamp is read from the server again for each row,
                            ' with argument 4 rather than the 1 used for the payment date.
                            rst_Baixa.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                            rst_Baixa.Fields("CD_TABELA_CONTABIL").Value = System.DBNull.Value
                            rst_Baixa.Fields("CD_CONTA_CONTABIL").Value = obj.Cd_Conta_Contabil.ToString()
                            rst_Baixa.Fields("CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CP").Value = System.DBNull.Value
                            rst_Baixa.Fields("VL_OUTROS_ACRESCIMOS_CP").Value = 0
                            rst_Baixa.Fields("CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CP").Value = System.DBNull.Value
                            rst_Baixa.Fields("VL_OUTRAS_DEDUCOES_CP").Value = 0
                            rst_Baixa.Fields("DS_OBS").Value = ModeloBaixaAPagar.ToString()
                            rst_Baixa.Fields("CD_FORMA_PAGAMENTO").Value = Cd_FormaPgto_APagar
                            rst_Baixa.Fields("CD_ENTIDADE_CHEQUE").Value = System.DBNull.Value
                            rst_Baixa.Fields("CD_BACEN_CHEQUE").Value = System.DBNull.Value
                            rst_Baixa.Fields("CD_LANCAMENTO_CHEQUE").Value = System.DBNull.Value


                            ' Adds "document/parcel" to the list before Update, reading the parcel
                            ' back from the field just set: document 123, parcel 2 adds " 123/2".
                            ' A model with two items adds the same pair twice.
                            documentosGeradosObservacao = String.Format("{0} {1}/{2}", documentosGeradosObservacao, dgv_Contas_APagar.Rows(i).Cells("NR_DOCUMENTO_CP").Value, rst_Baixa.Fields("NR_PARCELA").Value)
                            rst_Baixa.Update()
                        Next
                    End If
                End If
            Next

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            Application.DoEvents()

        Catch ex As Exception
            ' Any pending edit is cancelled only when the recordset is open and on a record. The
            ' exception is then reported with the method name and is not rethrown.
            If rst_Baixa.State = 1 AndAlso Not rst_Baixa.BOF AndAlso Not rst_Baixa.EOF Then rst_Baixa.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        Finally
            ' The recordset is closed on both the success and the error path.
            Fechar_Recordset(rst_Baixa)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors GravarAPagar for the receivable grid, writing to the receivable settlement table
    ''' with the CR-suffixed adjustment columns.
    ''' </summary>
    Private Sub GravarAReceber()
        frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
        Application.DoEvents()

        Dim rst_Baixa As New Recordset
        Dim Sql As String
        Dim Cd_Item As String
        Dim Dt_Pagamento As String

        Dim i As Integer

        rst_Baixa.CursorLocation = CursorLocationEnum.adUseClient
        rst_Baixa.ActiveConnection = CnBanco

        Try
            Cd_Item = 1
            'Capturar Data e Hora do Servidor.
            Dt_Pagamento = Busca_DataHora_Servidor(1)
            ' Appends to the text built by GravarAPagar instead of resetting it, giving for
            ' example "Documentos A Pagar: 10/1 - Documentos A Receber: 20/3".
            documentosGeradosObservacao = String.Format("{0} - Documentos A Receber:", documentosGeradosObservacao)
            For i = 0 To dgv_Contas_AReceber.RowCount - 1
                'Verifica se o Titulo Está Marcado para Baixa Total! Se Sim Começa Processo.
                If Not IsDBNull(dgv_Contas_AReceber.Rows(i).Cells("X_BAIXAR").Value) Then
                    If CBool(dgv_Contas_AReceber.Rows(i).Cells("X_BAIXAR").Value) = True Then

                        ' The receivable model computes its item amounts from the receivable row's
                        ' balance, just as the payable model does.
                        ModeloBaixaAReceber.calcularPrBaixa(CDbl(dgv_Contas_AReceber.Rows(i).Cells("VL_SALDO").Value))

                        For Each obj As Modelo_Baixa_Titulo_Itens In ModeloBaixaAReceber.Itens.OrderBy(Function(x) x.Cd_Item).ToList()

                            ModeloBaixaAReceber.carregarItemAtual(obj.Cd_Item)

                            ' Closed before reopening for the same reason as in GravarAPagar,
                            ' since each model item opens the recordset again.
                            If rst_Baixa.State = 1 Then rst_Baixa.Close()
                            'Tabela de Baixas Zerada
                            Sql = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WHERE (CD_LANCAMENTO = 0)"
                            rst_Baixa.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                            Sql = String.Empty

                            'Lançamento de Baixas
                            If rst_Baixa.RecordCount <= 0 Then
                                rst_Baixa.AddNew()
                                rst_Baixa.Fields("CD_USUARIO").Value = Codigo_Usuario
                                rst_Baixa.Fields("CD_ORIGEM_DADOS").Value = 0
                                ' Same item lookup as the payable side, filtered on this title's
                                ' lancamento and parcel in the receivable settlement table.
                                Cd_Item = Busca_MaxItem("CD_ITEM", "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "CD_LANCAMENTO = " & dgv_Contas_AReceber.Rows(i).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Contas_AReceber.Rows(i).Cells("NR_PARCELA").Value)
                            End If

                            rst_Baixa.Fields("CD_LANCAMENTO").Value = dgv_Contas_AReceber.Rows(i).Cells("CD_LANCAMENTO").Value
                            rst_Baixa.Fields("CD_EMPRESA").Value = Codigo_Empresa
                            rst_Baixa.Fields("CD_MOEDA").Value = obj.Cd_Moeda.ToString()
                            rst_Baixa.Fields("DT_PAGAMENTO").Value = CStr(Dt_Pagamento)
                            rst_Baixa.Fields("CD_ITEM").Value = Cd_Item
                            rst_Baixa.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                            rst_Baixa.Fields("CD_CONTA_CORRENTE").Value = obj.Cd_Conta_Corrente.ToString()
                            rst_Baixa.Fields("CD_HISTORICO").Value = obj.Cd_Historico.ToString()
                            rst_Baixa.Fields("NR_PARCELA").Value = dgv_Contas_AReceber.Rows(i).Cells("NR_PARCELA").Value
                            rst_Baixa.Fields("VL_PAGAMENTO").Value = obj.Vl_ABaixar
                            rst_Baixa.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                            rst_Baixa.Fields("CD_TABELA_CONTABIL").Value = System.DBNull.Value
                            rst_Baixa.Fields("CD_CONTA_CONTABIL").Value = obj.Cd_Conta_Contabil.ToString()
                            rst_Baixa.Fields("CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CR").Value = System.DBNull.Value
                            rst_Baixa.Fields("VL_OUTROS_ACRESCIMOS_CR").Value = 0
                            rst_Baixa.Fields("CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CR").Value = System.DBNull.Value
                            rst_Baixa.Fields("VL_OUTRAS_DEDUCOES_CR").Value = 0
                            rst_Baixa.Fields("DS_OBS").Value = ModeloBaixaAReceber.ToString()
                            rst_Baixa.Fields("CD_FORMA_PAGAMENTO").Value = Cd_FormaPgto_APagar
                            rst_Baixa.Fields("CD_ENTIDADE_CHEQUE").Value = System.DBNull.Value
                            rst_Baixa.Fields("CD_BACEN_CHEQUE").Value = System.DBNull.Value
                            rst_Baixa.Fields("CD_LANCAMENTO_CHEQUE").Value = System.DBNull.Value


                            ' Records each receivable document and parcel just before the row is
                            ' saved, so a failed Update still leaves its pair in the text.
                            documentosGeradosObservacao = String.Format("{0} {1}/{2}", documentosGeradosObservacao, dgv_Contas_AReceber.Rows(i).Cells("NR_DOCUMENTO").Value, rst_Baixa.Fields("NR_PARCELA").Value)
                            rst_Baixa.Update()
                        Next
                    End If
                End If
            Next

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            Application.DoEvents()

        Catch ex As Exception
            ' Error handling matches GravarAPagar: a pending edit is cancelled only when
            ' positioned on a record, and the error is reported without being rethrown.
            If rst_Baixa.State = 1 AndAlso Not rst_Baixa.BOF AndAlso Not rst_Baixa.EOF Then rst_Baixa.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        Finally
            Fechar_Recordset(rst_Baixa)
        End Try
    End Sub

    ''' <summary>
    ''' An empty result means every check passed. Each check assigns rather than appends, so when
    ''' several fail the message from the last failing check is the one returned.
    ''' </summary>
    Private Function ValidarDados() As String
        Dim result As String = String.Empty

        If Cd_Carteira_APagar = "" Then
            result = "Carteira não informada. Verifique configurações. [Financeiro / Configurações]." & vbNewLine

        End If
        If Cd_FormaPgto_APagar = "" Then
            result = "Forma de Pagamento não informada. Verifique configurações. [Financeiro / Configurações]." & vbNewLine

        End If
        If Cd_Modelo_APagar = "" Then
            result = "Modelo de baixa a pagar não informada. Verifique configurações. [Financeiro / Configurações]." & vbNewLine

        End If
        If Cd_Modelo_AReceber = "" Then
            result = "Modelo de baixa a receber não informada. Verifique configurações. [Financeiro / Configurações]." & vbNewLine

        End If

        ' Not has lower precedence than the comparisons, so this reads Not((x <= 0) = False),
        ' which is x <= 0. A balance of 0 gives Not(False), True, and the message; 10 gives
        ' Not(True), False.
        If Not CDbl(lbl_SaldoPagar.Text) <= 0 = False Then
            result = "Saldo deve ser maior que zero." & vbNewLine

        End If

        ' Only a Nothing item list is caught here; an empty but existing list passes this check.
        If IsNothing(ModeloBaixaAPagar.Itens) Then
            result = "O Modelo de Baixa A Pagar não possui itens cadastrados!" & vbNewLine &
            "Verifique os itens no cadastro do modelo selecionado ou selecione outro modelo." & vbNewLine
        End If

        If IsNothing(ModeloBaixaAReceber.Itens) Then

            result = "O Modelo de Baixa A Receber não possui itens cadastrados!" & vbNewLine &
            "Verifique os itens no cadastro do modelo selecionado ou selecione outro modelo." & vbNewLine
        End If

        ' Or evaluates both sides, and a zero total on either grid is enough to reject. CDbl reads
        ' the label text using the current culture, such as "0,00".
        If CDbl(lbl_TotalPagar.Text) = 0 Or CDbl(lbl_TotalReceber.Text) = 0 Then

            result = "Selecione títulos nas duas grids para continuar." & vbNewLine
        End If

        ' Blocks saving when the entity in the text box was changed after the last search, so the
        ' grids are always those of the entity being settled.
        If entidadePesquisada <> txt_Entidade.Text Then

            result = "Entidade da geração não corresponde com entidade pesquisada. Realize nova pesquisa." & vbNewLine

        End If

        Return result
    End Function

    ''' <summary>
    ''' Clears every mark on both grids and resets the three total labels without recomputing them,
    ''' because with nothing marked they are all zero.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As System.Object, e As System.EventArgs) Handles btn_Nenhum.Click
        Dim I As Integer

        Try
            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Todos os Títulos."
            Application.DoEvents()
            Loading_Inicia(False)

            For I = 0 To dgv_Contas_AReceber.RowCount - 1
                ' The mark is set to 0 rather than DBNull, so the save loops see an explicit
                ' unmarked value.
                dgv_Contas_AReceber.Rows(I).Cells("X_BAIXAR").Value = 0
            Next

            For I = 0 To dgv_Contas_APagar.RowCount - 1
                dgv_Contas_APagar.Rows(I).Cells("X_BAIXAR_CP").Value = 0
            Next

            lbl_TotalPagar.Text = "0,00"
            lbl_TotalReceber.Text = "0,00"
            lbl_SaldoPagar.Text = "0,00"

            ' The totals are set as text first and then passed through Formata_Campos before the
            ' status returns to ready.
            Formata_Campos()
            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()
            Loading_Fim(False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Todos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Todos.Click
        Dim i As Integer

        Try
            frm_Principal.st_Status.Text = "Aguarde... Marcando Todos os Títulos."
            Application.DoEvents()
            Loading_Inicia(False)
            ' Every row ends up marked, so the totals restart at zero and take every balance once:
            ' balances of 5,00 and 2,50 give 7,50, whether or not a row was marked before.
            lbl_TotalReceber.Text = "0,00"
            lbl_TotalPagar.Text = "0,00"
            For i = 0 To dgv_Contas_AReceber.RowCount - 1
                dgv_Contas_AReceber.Rows(i).Cells("X_BAIXAR").Value = 1
                ' The running total is kept in the label itself: its text is parsed with CDbl, the
                ' row balance is added, and the Double is written back as text. Formata_Campos
                ' runs after both loops.
                lbl_TotalReceber.Text = CDbl(lbl_TotalReceber.Text) + CDbl(dgv_Contas_AReceber.Rows(i).Cells("VL_SALDO").Value)
            Next

            For i = 0 To dgv_Contas_APagar.RowCount - 1
                dgv_Contas_APagar.Rows(i).Cells("X_BAIXAR_CP").Value = 1
                ' The payable total is built the same way from VL_SALDO_CP while each row's
                ' X_BAIXAR_CP is set to 1.
                lbl_TotalPagar.Text = CDbl(lbl_TotalPagar.Text) + CDbl(dgv_Contas_APagar.Rows(i).Cells("VL_SALDO_CP").Value)
            Next

            Formata_Campos()
            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()
            Loading_Fim(False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closing goes through the same key handling as a keystroke. The configured exit code is
    ''' turned into a key name and wrapped in braces, so a name of F10 sends "{F10}".
    ''' </summary>
    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
End Class
