' Runs the search step of importing launches into the form named by frm_Importar, choosing the
' source search form from frm_Importar and the index of cmb_Tipo. After the client code is checked
' and no validation error is left on the form, each matched branch empties this user's rows in
' TMP_IMPORTAR_LANCAMENTOS and opens a search form through Centra_Pesquisa. Several branches then
' read back the distinct CD_LANCAMENTO values left in that table to find items already partly
' imported, and may move cmb_Importar_Parcial to index 1, after a Yes to a prompt or directly when
' X_Importar_Pedidos_Parcial is set. Then Get_Estoque and Carrega_Grid run, the observation field
' is enabled or cleared, and the seller controls follow X_Permite_Alterar_Vendedor. Shared state
' such as frm_Nome, Nr_Ordem_Compra and Codigo_Pesquisado is reset or adjusted around the
' searches, and any exception goes to Trata_Erros.
Imports ADODB
Imports dalroLor.Bibliotecas
Imports dalroLor.Negocios
Imports Mivorio.Empresarial.Repositorio.Base

Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the header, runs the search that matches the target form and import type, checks
    ''' for partial imports, then reloads stock and grid. Nothing is searched or loaded when
    ''' validation fails.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' IsNumeric rejects an empty box as well as text such as "12a", so a missing client
            ' code also stops the search through the error provider check below.
            If Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            ' An empty message clears any earlier error icon on these four boxes, so only the
            ' client check above can block the search from here.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
            ' Verifica_ErrorProvider is given the whole form, so an error still set on any control
            ' it checks makes the method leave before any table is touched.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' DoEvents after each status text lets the label repaint before the blocking database
            ' calls that follow.
            st_Pesquisa.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            ' frm_Nome and Nr_Ordem_Compra are shared values set before any search opens, so a
            ' search starts with this form's name and no order number left from an earlier run.
            frm_Nome = Me.Name
            Nr_Ordem_Compra = ""

            ' The outer Select picks the target form and the inner one picks the source by
            ' cmb_Tipo index. An index with no Case does no delete and no search, but the grid is
            ' still reloaded below.
            Select Case frm_Importar
                Case "frm_Orcamentos"
                    Select Case cmb_Tipo.SelectedIndex
                        Case Is = 0
                            st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                            Application.DoEvents()
                            ' Only this user's rows are deleted, so another user's pending import
                            ' in the same temporary table is kept; the table is empty for this
                            ' user before the search opens.
                            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
                            Centra_Pesquisa(frm_PesqPedidos, "frm_Pedidos", False, False)
                    End Select
                Case "frm_Pedidos", "frm_Pedidos_Rapido"
                    Select Case cmb_Tipo.SelectedIndex
                        Case Is = 0
                            st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                            Application.DoEvents()
                            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
                            Centra_Pesquisa(frm_PesqOrcamentos, "frm_Orcamentos", False, False)
                    End Select

                Case "frm_Outras_Notas"
                    Select Case cmb_Tipo.SelectedIndex
                        Case Is = 0
                            st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                            Application.DoEvents()
                            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
                            Centra_Pesquisa(frm_PesqNotas_Faturamento, "frm_Notas_Faturamento", False, False)
                        ' The status test for this branch is done by ValidarImportacaoParcial of
                        ' the service object instead of a loop over the temporary table as in the
                        ' other branches.
                        Case Is = 1
                            ' Pedidos
                            frm_Nome = Me.Name
                            st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                            Application.DoEvents()

                            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
                            Centra_Pesquisa(frm_PesqPedidos, "frm_Pedidos", False, False)

                            If _importacaoOtrasNotasServico.ValidarImportacaoParcial() Then
                                If MsgBox("Existem Quantidades Parciais Importadas! Deseja Atualizar as Quantidades?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    ' Setting the index and then calling the change handler by
                                    ' hand makes the handler run even when the index was already
                                    ' 1, since SelectedIndexChanged fires only on a change.
                                    cmb_Importar_Parcial.SelectedIndex = 1
                                    Call cmb_Importar_Parcial_SelectedIndexChanged(New Object(), New EventArgs())
                                End If
                            End If

                        ' The rows read below are those present in the temporary table once the
                        ' search form returns, grouped so each launch is checked once.
                        Case Is = 2
                            st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                            Application.DoEvents()
                            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
                            Centra_Pesquisa(frm_PesqOutras_Notas, "frm_Importar_Lancamentos", False, False)

                            Dim rs_Lancamentos As New Recordset
                            Dim Sql As String = ""
                            With rs_Lancamentos
                                .ActiveConnection = CnBanco
                                ' A client-side cursor makes RecordCount give the real row count;
                                ' with a server forward cursor ADO can return -1, and the test
                                ' below would skip the loop.
                                .CursorLocation = CursorLocationEnum.adUseClient
                                Sql = "SELECT CD_LANCAMENTO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " GROUP BY CD_LANCAMENTO"
                                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                ' Codigo_Pesquisado is set back to 0 after the search so a code
                                ' picked there does not carry into later code that reads it.
                                Codigo_Pesquisado = 0
                                Sql = String.Empty
                                If .RecordCount > 0 Then
                                    Dim X_Parcial As Boolean = False
                                    ' Example: rows for launches 10, 10 and 12 group to two rows,
                                    ' 10 and 12; if the view counts 3 matching rows for 12,
                                    ' X_Parcial becomes True and stays True.
                                    Do While Not .EOF
                                        st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                                        Application.DoEvents()
                                        ' The count is over the purchase order items view,
                                        ' filtered to CD_STATUS_NF equal to 2 and the current
                                        ' launch code as order number.
                                        If Busca_Count("SEL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA", "CD_STATUS_NF = 2 AND CD_ORDEM_COMPRA = " & .Fields("CD_LANCAMENTO").Value) > 0 Then
                                            X_Parcial = True
                                        End If
                                        .MoveNext()
                                    Loop
                                    ' The prompt is shown at most once, after the loop, however
                                    ' many launches had matching rows; DefaultButton2 makes No the
                                    ' default answer.
                                    If X_Parcial AndAlso MsgBox("Existem Quantidades Parciais Importadas! Deseja Atualizar as Quantidades?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                        ' Going through index 0 before 1 forces a real change, so
                                        ' the SelectedIndexChanged handler runs even when the
                                        ' combo already showed 1.
                                        cmb_Importar_Parcial.SelectedIndex = 0
                                        cmb_Importar_Parcial.SelectedIndex = 1
                                    End If
                                End If
                                ' The recordset is closed in this branch whether or not it had
                                ' rows; an exception before this point goes to the Catch with the
                                ' recordset still open.
                                rs_Lancamentos.Close()
                                rs_Lancamentos = Nothing
                            End With
                        ' Same flow as the branch above, but launch codes are checked as
                        ' CD_ENTRADA against the view of entry invoice items from other notes.
                        Case Is = 4
                            st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                            Application.DoEvents()
                            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
                            Centra_Pesquisa(frm_PesqNotaFiscal_Entrada, "frm_NotaFiscal_Entrada", False, False)

                            Dim rs_Lancamentos As New Recordset
                            Dim Sql As String = ""
                            With rs_Lancamentos
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                                Sql = "SELECT CD_LANCAMENTO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " GROUP BY CD_LANCAMENTO"
                                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                Codigo_Pesquisado = 0
                                Sql = String.Empty
                                If .RecordCount > 0 Then
                                    Dim X_Parcial As Boolean = False
                                    Do While Not .EOF
                                        st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                                        Application.DoEvents()
                                        If Busca_Count("SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_OUTRAS_NF", "CD_STATUS_NF = 2 AND CD_ENTRADA = " & .Fields("CD_LANCAMENTO").Value) > 0 Then
                                            X_Parcial = True
                                        End If
                                        .MoveNext()
                                    Loop
                                    If X_Parcial AndAlso MsgBox("Existem Quantidades Parciais Importadas! Deseja Atualizar as Quantidades?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                        cmb_Importar_Parcial.SelectedIndex = 0
                                        cmb_Importar_Parcial.SelectedIndex = 1
                                    End If
                                End If
                                rs_Lancamentos.Close()
                                rs_Lancamentos = Nothing
                            End With

                        ' Here frm_Nome holds the target form name while the purchase order search
                        ' is open and is set back to this form's name right after it returns.
                        Case Is = 3
                            Dim X_Notas_Emitidas As Boolean = False
                            st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                            Application.DoEvents()
                            frm_Nome = frm_Importar
                            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
                            Centra_Pesquisa(frm_PesqCompras_Ordem_Compra, "frm_Compras_Ordem_Compra", False, False)
                            ' X_Notas_Emitidas is set to True before the loop, so each launch is
                            ' counted against the issued notes view.
                            X_Notas_Emitidas = True
                            frm_Nome = Me.Name

                            Dim rs_Lancamentos As New Recordset
                            Dim Sql As String = ""
                            With rs_Lancamentos
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                                Sql = "SELECT CD_LANCAMENTO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " GROUP BY CD_LANCAMENTO"
                                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                Codigo_Pesquisado = 0
                                Sql = String.Empty
                                If .RecordCount > 0 Then
                                    Dim X_Parcial As Boolean = False
                                    Do While Not .EOF
                                        st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                                        Application.DoEvents()
                                        If X_Notas_Emitidas Then
                                            If Busca_Count("SEL_COMPRAS_ORDEM_COMPRA_ITENS_NOTAS_EMITIDAS", "CD_STATUS_NF = 2 AND CD_ORDEM_COMPRA = " & .Fields("CD_LANCAMENTO").Value) > 0 Then
                                                X_Parcial = True
                                            End If
                                        Else
                                            If Busca_Count("SEL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA", "CD_STATUS_NF = 2 AND CD_ORDEM_COMPRA = " & .Fields("CD_LANCAMENTO").Value) > 0 Then
                                                X_Parcial = True
                                            End If
                                        End If
                                        .MoveNext()
                                    Loop
                                    If X_Parcial AndAlso MsgBox("Existem Quantidades Parciais Importadas! Deseja Atualizar as Quantidades?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                        cmb_Importar_Parcial.SelectedIndex = 0
                                        cmb_Importar_Parcial.SelectedIndex = 1
                                    End If
                                End If
                                rs_Lancamentos.Close()
                                rs_Lancamentos = Nothing
                            End With
                        ' Recurring contract service notes start from the quote search; no partial
                        ' check follows in this branch.
                        Case Is = 5
                            '   Entrada de Notas de Servico para Contratos Recorrentes
                            st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                            Application.DoEvents()
                            CnBanco.Execute("DELETE FROM TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
                            Centra_Pesquisa(frm_PesqOrcamentos, "frm_Orcamentos", False, False)

                    End Select
                ' Both faturamento forms, including the NFSe one, share these import types.
                Case "frm_Notas_Faturamento", "frm_Notas_Faturamento_NFSe"
                    Select Case cmb_Tipo.SelectedIndex
                        Case Is = 0
                            st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                            Application.DoEvents()
                            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
                            Centra_Pesquisa(frm_PesqOrcamentos, "frm_Orcamentos", False, False)

                            Dim Sql As String = "SELECT CD_LANCAMENTO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " GROUP BY CD_LANCAMENTO"
                            Dim rs_Lancamentos As New Recordset
                            rs_Lancamentos.ActiveConnection = CnBanco
                            rs_Lancamentos.CursorLocation = CursorLocationEnum.adUseClient
                            rs_Lancamentos.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                            Codigo_Pesquisado = 0
                            ' Each quote is checked against two views, items and services, and
                            ' either one with a matching row marks the import as partial.
                            If rs_Lancamentos.RecordCount > 0 Then
                                Dim X_Parcial As Boolean = False
                                Do While Not rs_Lancamentos.EOF
                                    If Busca_Count("SEL_ORCAMENTOS_ITENS_FATURAMENTO", "CD_STATUS_NF = 2 AND CD_ORCAMENTO = " & rs_Lancamentos.Fields("CD_LANCAMENTO").Value) > 0 Then
                                        X_Parcial = True
                                    End If
                                    If Busca_Count("SEL_ORCAMENTOS_SERVICOS_FATURAMENTO", "CD_STATUS_NF = 2 AND CD_ORCAMENTO = " & rs_Lancamentos.Fields("CD_LANCAMENTO").Value) > 0 Then
                                        X_Parcial = True
                                    End If
                                    rs_Lancamentos.MoveNext()
                                Loop
                                ' When X_Importar_Pedidos_Parcial is set, the index goes to 1 with
                                ' no prompt; this branch sets it directly, so the change handler
                                ' runs only if the index was not already 1.
                                If X_Importar_Pedidos_Parcial Then
                                    cmb_Importar_Parcial.SelectedIndex = 1
                                ElseIf X_Parcial AndAlso MsgBox("Existem Quantidades Parciais Importadas! Deseja Atualizar as Quantidades?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    cmb_Importar_Parcial.SelectedIndex = 1
                                End If
                            End If
                            rs_Lancamentos.Close()
                            rs_Lancamentos = Nothing
                        ' The name set above gets "_Faturamento" added, so the order search sees a
                        ' caller name different from Me.Name; it is reset only the next time
                        ' Localizar runs.
                        Case Is = 1
                            ' Pedidos
                            frm_Nome &= "_Faturamento"
                            st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                            Application.DoEvents()
                            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
                            Centra_Pesquisa(frm_PesqPedidos, "frm_Pedidos", False, False)

                            Dim rs_Lancamentos As New Recordset
                            Dim Sql As String = ""
                            With rs_Lancamentos
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                                Sql = "SELECT CD_LANCAMENTO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " GROUP BY CD_LANCAMENTO"
                                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                Codigo_Pesquisado = 0
                                Sql = String.Empty
                                If .RecordCount > 0 Then
                                    Dim X_Parcial As Boolean = False
                                    Do While Not .EOF
                                        st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                                        Application.DoEvents()
                                        ' As with quotes, an order counts as partial if either its
                                        ' items view or its services view has a row with
                                        ' CD_STATUS_NF equal to 2.
                                        If Busca_Count("SEL_PEDIDOS_ITENS_FATURAMENTO", "CD_STATUS_NF = 2 AND CD_PEDIDO = " & .Fields("CD_LANCAMENTO").Value) > 0 Then
                                            X_Parcial = True
                                        End If
                                        If Busca_Count("SEL_PEDIDOS_SERVICOS_FATURAMENTO", "CD_STATUS_NF = 2 AND CD_PEDIDO = " & .Fields("CD_LANCAMENTO").Value) > 0 Then
                                            X_Parcial = True
                                        End If
                                        .MoveNext()
                                    Loop
                                    ' The flag skips the prompt; otherwise the index goes through
                                    ' 0 to 1 so the change handler fires every time.
                                    If X_Importar_Pedidos_Parcial Then
                                        cmb_Importar_Parcial.SelectedIndex = 1
                                    ElseIf X_Parcial AndAlso MsgBox("Existem Quantidades Parciais Importadas! Deseja Atualizar as Quantidades?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                        cmb_Importar_Parcial.SelectedIndex = 0
                                        cmb_Importar_Parcial.SelectedIndex = 1
                                    End If
                                End If
                                rs_Lancamentos.Close()
                                rs_Lancamentos = Nothing
                            End With
                        Case Is = 2
                            '   Requisições
                            st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                            Application.DoEvents()
                            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
                            ' Requisitions, service orders, other notes and pre-sales run only the
                            ' search, with no partial quantity check.
                            Centra_Pesquisa(frm_PesqRequisicao, "frm_Requisicao", False, False)
                        Case Is = 3
                            '   Ordem de Serviço
                            st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                            Application.DoEvents()
                            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
                            Centra_Pesquisa(frm_PesqOrdem_Servico, "frm_Ordem_Servico", False, False)
                            ' The service order search form is disposed once the search returns,
                            ' so a later search builds a new instance.
                            frm_PesqOrdem_Servico.Dispose()
                        Case Is = 4
                            st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                            Application.DoEvents()
                            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
                            Centra_Pesquisa(frm_PesqOutras_Notas, "frm_Outras_Notas", False, False)
                        Case Is = 5
                            ' Pre Vendas
                            st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                            Application.DoEvents()
                            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
                            Centra_Pesquisa(frm_PesqPreVenda, "frm_Pre_Venda", False, False)
                    End Select
                ' Quotation imports come from purchase requests, and purchase order imports come
                ' from quotations, with no partial check in either.
                Case "frm_Compras_Cotacao"
                    Select Case cmb_Tipo.SelectedIndex
                        Case Is = 0
                            st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                            Application.DoEvents()
                            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
                            Centra_Pesquisa(frm_PesqCompras_Solicitacao, "frm_Compras_Solicitacao", False, False)
                    End Select
                Case "frm_Compras_Ordem_Compra"
                    Select Case cmb_Tipo.SelectedIndex
                        Case Is = 0
                            st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                            Application.DoEvents()
                            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
                            Centra_Pesquisa(frm_PesqCompras_Cotacao, "frm_Compras_Cotacao", False, False)
                    End Select
                Case "frm_NotaFiscal_Entrada"
                    Select Case cmb_Tipo.SelectedIndex
                        ' Types 0 and 3 both search purchase orders and check the same entry items
                        ' view for partial quantities.
                        Case Is = 3
                            st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                            Application.DoEvents()
                            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
                            Centra_Pesquisa(frm_PesqCompras_Ordem_Compra, "frm_Compras_Ordem_Compra", False, False)

                            Dim rs_Lancamentos As New Recordset
                            Dim Sql As String = ""
                            With rs_Lancamentos
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                                Sql = "SELECT CD_LANCAMENTO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " GROUP BY CD_LANCAMENTO"
                                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                Codigo_Pesquisado = 0
                                Sql = String.Empty
                                If .RecordCount > 0 Then
                                    Dim X_Parcial As Boolean = False
                                    Do While Not .EOF
                                        st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                                        Application.DoEvents()
                                        If Busca_Count("SEL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA", "CD_STATUS_NF = 2 AND CD_ORDEM_COMPRA = " & .Fields("CD_LANCAMENTO").Value) > 0 Then
                                            X_Parcial = True
                                        End If
                                        .MoveNext()
                                    Loop
                                    If X_Parcial AndAlso MsgBox("Existem Quantidades Parciais Importadas! Deseja Atualizar as Quantidades?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                        cmb_Importar_Parcial.SelectedIndex = 0
                                        cmb_Importar_Parcial.SelectedIndex = 1
                                    End If
                                End If
                                rs_Lancamentos.Close()
                                rs_Lancamentos = Nothing
                            End With
                        Case Is = 0
                            st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                            Application.DoEvents()
                            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
                            Centra_Pesquisa(frm_PesqCompras_Ordem_Compra, "frm_Compras_Ordem_Compra", False, False)

                            Dim rs_Lancamentos As New Recordset
                            Dim Sql As String = ""
                            With rs_Lancamentos
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                                Sql = "SELECT CD_LANCAMENTO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " GROUP BY CD_LANCAMENTO"
                                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                Codigo_Pesquisado = 0
                                Sql = String.Empty
                                If .RecordCount > 0 Then
                                    Dim X_Parcial As Boolean = False
                                    Do While Not .EOF
                                        st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                                        Application.DoEvents()
                                        If Busca_Count("SEL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA", "CD_STATUS_NF = 2 AND CD_ORDEM_COMPRA = " & .Fields("CD_LANCAMENTO").Value) > 0 Then
                                            X_Parcial = True
                                        End If
                                        .MoveNext()
                                    Loop
                                    If X_Parcial AndAlso MsgBox("Existem Quantidades Parciais Importadas! Deseja Atualizar as Quantidades?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                        cmb_Importar_Parcial.SelectedIndex = 0
                                        cmb_Importar_Parcial.SelectedIndex = 1
                                    End If
                                End If
                                rs_Lancamentos.Close()
                                rs_Lancamentos = Nothing
                            End With
                        ' Type 1 for entry invoices searches quotations only.
                        Case Is = 1
                            st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                            Application.DoEvents()
                            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
                            Centra_Pesquisa(frm_PesqCompras_Cotacao, "frm_Compras_Cotacao", False, False)
                    End Select
            End Select

            ' Stock and grid are reloaded after every search and also when no Case matched, so the
            ' grid always matches the temporary table at this point.
            Get_Estoque()
            Carrega_Grid()

            ' Only faturamento type 1 (orders) keeps the observation text and enables it; entry
            ' invoices enable it after clearing it; every other case clears and disables it.
            Select Case frm_Importar
                Case "frm_Notas_Faturamento", "frm_Notas_Faturamento_NFSe"
                    Select Case cmb_Tipo.SelectedIndex
                        Case Is = 0
                            txt_OBS.Text = ""
                            txt_OBS.Enabled = False
                            lab_OBS.Enabled = False
                        Case Is = 1
                            txt_OBS.Enabled = True
                            lab_OBS.Enabled = True
                        Case Is = 2
                            txt_OBS.Text = ""
                            txt_OBS.Enabled = False
                            lab_OBS.Enabled = False
                        Case Is = 3
                            txt_OBS.Text = ""
                            txt_OBS.Enabled = False
                            lab_OBS.Enabled = False
                        Case Is = 4
                            txt_OBS.Text = ""
                            txt_OBS.Enabled = False
                            lab_OBS.Enabled = False
                        Case Is = 5
                            txt_OBS.Text = ""
                            txt_OBS.Enabled = False
                            lab_OBS.Enabled = False
                    End Select
                Case "frm_NotaFiscal_Entrada"
                    txt_OBS.Text = ""
                    txt_OBS.Enabled = True
                    lab_OBS.Enabled = True
                Case Else
                    txt_OBS.Text = ""
                    txt_OBS.Enabled = False
                    lab_OBS.Enabled = False
            End Select
            ' An empty grid disables the observation field whatever the cases above set, although
            ' any text already kept stays in the box.
            If dgv_Detalhamento.RowCount <= 0 Then
                txt_OBS.Enabled = False
                lab_OBS.Enabled = False
            End If
            ' The seller box and its button are enabled or disabled together from the same
            ' permission flag on each search.
            txt_Vendedor.Enabled = X_Permite_Alterar_Vendedor
            btn_Vendedor.Enabled = X_Permite_Alterar_Vendedor
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            ' The error text adds the running method's name, taken by reflection, so Trata_Erros
            ' gets "Localizar" along with this form's name.
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
