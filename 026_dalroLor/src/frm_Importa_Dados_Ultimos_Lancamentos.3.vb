' Turns the rows ticked in dgv_Pesquisa into a new budget (Gerar_Orcamento) or a new order
' (Gerar_Pedido), each saved as a header and its lines. Both methods follow the same path: read
' the header fields from the form's "_Gerar" text boxes and save the header, then walk the grid
' and save each ticked row as a material line or a service line. All of these saves happen inside
' one transaction on ConexaoBd.CnBanco, and a local flag controls it. On success the new header
' code is written to Codigo_Pesquisado and the form closes. On any refusal or error the Finally
' block rolls back everything already written.
Imports Conexao
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.ControlChars

Partial Public Class frm_Importa_Dados_Ultimos_Lancamentos
    Inherits System.Windows.Forms.Form

    '--declara as variaveis da conexao e do dataadapter que recebera os dados

    Private Sub Gerar_Orcamento()
        ' True only between BeginTrans and CommitTrans. Finally uses it to roll back on every
        ' early exit, but not after a commit or when no transaction was ever opened.
        Dim Transacao_Aberta As Boolean = False
        Try
            ' An empty grid leaves without a message and without touching the database.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            Dim Declaracao_Sql, Complemento_Sql, Mensagem1 As String
            Dim Itens_Marcados As Boolean = False

            ' DoEvents lets the status label repaint before the grid is scanned and the database
            ' is written.
            st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            Application.DoEvents()

            ' Commits any cell edit still in progress, so a checkbox the user has just clicked is
            ' seen in the X_GERAR value checked below.
            dgv_Pesquisa.EndEdit()


            '-cria um objeto command builder para gerenciar as atualizacoes no banco de dados
            Dim objCommandBuilder As New OleDbCommandBuilder(Dt_Adapter)
            '--captura somente as linas alteradas
            Dim ds_Alteracoes As DataTable = Ds_Pesquisa.Tables(0).GetChanges

            ' Pre-check only: it stops at the first row whose X_GERAR is 1. A DBNull or any other
            ' value counts as not ticked, the same rule the saving loop uses.
            For i As Integer = 0 To dgv_Pesquisa.RowCount - 1
                If Not IsDBNull(dgv_Pesquisa.Rows(i).Cells("X_GERAR").Value) Then
                    If dgv_Pesquisa.Rows(i).Cells("X_GERAR").Value = 1 Then
                        Itens_Marcados = True
                        Exit For
                    End If
                End If
            Next

            If Not Itens_Marcados Then
                MsgBox("NENHUM ITEM SELECIONADO!", MsgBoxStyle.Exclamation, My.Application.Info.Title) : Exit Sub
            End If

            ' DefaultButton2 makes "No" the default button, so pressing Enter cancels. Both early
            ' exits happen before BeginTrans, so nothing is rolled back.
            If MsgBox("Confirma Gerar Lançamento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            '--cria a tabela de vendas
            Dim Tabela_Orcamento As New Orcamentos
            ' Separate sequence numbers for material lines and service lines, each starting at 1.
            Dim Codigo_Lancamento, Codigo_Servico As Long

            Tabela_Orcamento.CD_FILIAL = Codigo_Filial
            Tabela_Orcamento.CD_EMPRESA = Codigo_Empresa
            Tabela_Orcamento.CD_ENTIDADE = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(txt_Entidade_Gerar.Text))
            Tabela_Orcamento.CD_CARTEIRA = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(txt_Carteira_Gerar.Text))
            Tabela_Orcamento.CD_FORMA_PAGAMENTO = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(txt_FrPagto_Gerar.Text))
            Tabela_Orcamento.CD_VENDEDOR = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(txt_Vendedor_Gerar.Text))
            Tabela_Orcamento.CD_VENDEDOR_INDICADOR = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(txt_Vendedor_Indicador_Venda_Gerar.Text))
            Tabela_Orcamento.CD_TRANSPORTADOR = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(txt_Transportador_Gerar.Text))
            ' The issue date comes from Dt_Servidor_Login, while the update stamp comes from
            ' Busca_DataHora_Servidor.
            Tabela_Orcamento.DT_EMISSAO = New Validar_Valores().Date_Validate(New Opcoes_Validar_Valores(Dt_Servidor_Login))
            Tabela_Orcamento.DT_ENTREGA = New Validar_Valores().Date_Validate(New Opcoes_Validar_Valores(txt_DtEntrega_Gerar.Text))
            Tabela_Orcamento.DT_ATUALIZACAO = Busca_DataHora_Servidor(4)
            ' The header and its lines are saved in one transaction: a line refused or failing takes them all back.
            ConexaoBd.CnBanco.BeginTrans() : Transacao_Aberta = True
            ' Gravar reports problems through FALHA_VALIDACAO and FALHA instead of throwing. Both
            ' are checked right after the call, and the validation failure is checked first.
            Tabela_Orcamento.Gravar()

            ' A validation failure only shows its message; the Exit Sub still runs Finally, which
            ' rolls back the header. Any other failure is wrapped in Excessao so the Catch logs
            ' it, and Finally then rolls back too.
            If Tabela_Orcamento.FALHA_VALIDACAO IsNot Nothing Then
                MsgBox(Tabela_Orcamento.FALHA_VALIDACAO.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            ElseIf Tabela_Orcamento.FALHA IsNot Nothing Then
                Throw New Excessao(Tabela_Orcamento.FALHA.Message, Tabela_Orcamento.FALHA)
            End If

            ' Example: with ticked rows material, service, material, the materials get line
            ' numbers 1 and 2 and the service gets 1.
            Codigo_Lancamento = 1
            Codigo_Servico = 1

            Dim Itens_Orcamentos As New Orcamentos_Itens
            Dim Servicos_Orcamentos As New Orcamentos_Servicos
            Dim Codigo_Origem As Integer = 0

            ' The same ticked test as the pre-check, so exactly the rows that passed it are saved,
            ' in grid order.
            For i As Integer = 0 To dgv_Pesquisa.RowCount - 1
                If Not IsDBNull(dgv_Pesquisa.Rows(i).Cells("X_GERAR").Value) Then
                    If dgv_Pesquisa.Rows(i).Cells("X_GERAR").Value = 1 Then

                        ' X_SERVICO equal to 0 makes the row a material line; any other value
                        ' sends it to the service branch.
                        If dgv_Pesquisa.Rows(i).Cells("X_SERVICO").Value = 0 Then
                            ' CD_LANCAMENTO identifies the source entry the line is copied from.
                            ' Convert.ToInt32 throws on a DBNull cell, which goes to the Catch and
                            ' rolls back.
                            Codigo_Origem = Convert.ToInt32(dgv_Pesquisa.Rows(i).Cells("CD_LANCAMENTO").Value)
                            ' The constructor receives the source entry, the code the header
                            ' received from Gravar, and the line number. Because of this the
                            ' header must be saved before any line.
                            Itens_Orcamentos = New Orcamentos_Itens(Codigo_Origem, Tabela_Orcamento.CD_ORCAMENTO, Codigo_Lancamento)

                            Itens_Orcamentos.CD_MATERIAL = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("CD_MATERIAL").Value))
                            Itens_Orcamentos.DS_MATERIAL = dgv_Pesquisa.Rows(i).Cells("DS_MATERIAL").Value
                            Itens_Orcamentos.DS_UNIDADE = dgv_Pesquisa.Rows(i).Cells("DS_UNIDADE").Value
                            Itens_Orcamentos.VL_UNITARIO = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("VL_UNITARIO").Value))
                            Itens_Orcamentos.NR_QUANTIDADE = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("NR_QUANTIDADE").Value))
                            Itens_Orcamentos.VL_TOTAL = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("VL_TOTAL").Value))
                            Itens_Orcamentos.AL_ICMS = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("AL_ICMS").Value))
                            Itens_Orcamentos.PR_REDUCAO = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("PR_REDUCAO").Value))
                            Itens_Orcamentos.AL_IPI = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("AL_IPI").Value))
                            Itens_Orcamentos.Al_ICMS_SUBST = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("Al_ICMS_SUBST").Value))
                            Itens_Orcamentos.AL_MARGEM_SUBST = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("AL_MARGEM_SUBST").Value))
                            Itens_Orcamentos.PR_REDUCAO_ST = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("PR_REDUCAO_ST").Value))
                            Itens_Orcamentos.CD_LOTE = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("CD_LOTE").Value))
                            Itens_Orcamentos.CD_ALMOXARIFADO = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("CD_ALMOXARIFADO").Value))
                            ' Every line takes the seller typed in the form, not a seller from the
                            ' grid row.
                            Itens_Orcamentos.CD_VENDEDOR = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(txt_Vendedor_Gerar.Text))

                            ' The CME pair is copied only when the code cell is numeric; otherwise
                            ' those properties keep whatever the new line object starts with.
                            If IsNumeric(dgv_Pesquisa.Rows(i).Cells("CD_CME").Value) Then
                                Itens_Orcamentos.CD_CME = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("CD_CME").Value))
                                ' A DBNull description is stored as Nothing, so the code can be
                                ' set while the description stays empty.
                                Itens_Orcamentos.DS_CME = If(IsDBNull(dgv_Pesquisa.Rows(i).Cells("DS_CME").Value), Nothing, dgv_Pesquisa.Rows(i).Cells("DS_CME").Value)
                            End If

                            Itens_Orcamentos.Gravar()

                            ' Returning here rolls back the header and the lines already passed
                            ' to Gravar (Finally), so running it again makes no duplicate.
                            If Itens_Orcamentos.FALHA_VALIDACAO IsNot Nothing Then
                                MsgBox(Itens_Orcamentos.FALHA_VALIDACAO.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Exit Sub
                            ElseIf Itens_Orcamentos.FALHA IsNot Nothing Then
                                Throw New Excessao(Itens_Orcamentos.FALHA.Message, Itens_Orcamentos.FALHA)
                            End If
                            ' A fresh object is assigned after each save, so the next row never
                            ' starts from this row's values.
                            Itens_Orcamentos = New Orcamentos_Itens
                            ' Advances only after a successful save, so the numbers stay
                            ' contiguous, 1, 2, 3, with no gaps.
                            Codigo_Lancamento += 1
                        Else
                            Codigo_Origem = Convert.ToInt32(dgv_Pesquisa.Rows(i).Cells("CD_LANCAMENTO").Value)
                            ' Services follow the same pattern as materials, with their own
                            ' counter. CD_MATERIAL and DS_MATERIAL hold the service code and name
                            ' on these rows.
                            Servicos_Orcamentos = New Orcamentos_Servicos(Codigo_Origem, Tabela_Orcamento.CD_ORCAMENTO, Codigo_Servico)

                            Servicos_Orcamentos.CD_SERVICO = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("CD_MATERIAL").Value))
                            Servicos_Orcamentos.DS_SERVICO = dgv_Pesquisa.Rows(i).Cells("DS_MATERIAL").Value
                            Servicos_Orcamentos.DS_UNIDADE = dgv_Pesquisa.Rows(i).Cells("DS_UNIDADE").Value
                            Servicos_Orcamentos.VL_UNITARIO = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("VL_UNITARIO").Value))
                            Servicos_Orcamentos.NR_QUANTIDADE = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("NR_QUANTIDADE").Value))
                            Servicos_Orcamentos.VL_TOTAL = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("VL_TOTAL").Value))
                            Servicos_Orcamentos.CD_VENDEDOR = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(txt_Vendedor_Gerar.Text))

                            If IsNumeric(dgv_Pesquisa.Rows(i).Cells("CD_CME").Value) Then
                                Servicos_Orcamentos.CD_CME = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("CD_CME").Value))
                                Servicos_Orcamentos.DS_CME = dgv_Pesquisa.Rows(i).Cells("DS_CME").Value
                            End If

                            ' Failures are handled the same way as for materials: a validation
                            ' message with an exit, or an Excessao, and both end in rollback.
                            Servicos_Orcamentos.Gravar()

                            If Servicos_Orcamentos.FALHA_VALIDACAO IsNot Nothing Then
                                MsgBox(Servicos_Orcamentos.FALHA_VALIDACAO.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Exit Sub
                            ElseIf Servicos_Orcamentos.FALHA IsNot Nothing Then
                                Throw New Excessao(Servicos_Orcamentos.FALHA.Message, Servicos_Orcamentos.FALHA)
                            End If
                            Servicos_Orcamentos = New Orcamentos_Servicos
                            Codigo_Servico += 1
                        End If
                    End If
                End If
            Next
            ' The flag is cleared right after the commit so Finally does not roll back a completed
            ' save.
            ConexaoBd.CnBanco.CommitTrans() : Transacao_Aberta = False

            ' The success message, the hand-off through Codigo_Pesquisado and the closing of the
            ' form happen only when Gravar set a positive budget code. Otherwise the form stays
            ' open with the data committed.
            If Tabela_Orcamento.CD_ORCAMENTO > 0 Then
                MsgBox("LANÇAMENTO GERADO COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
                Codigo_Pesquisado = Tabela_Orcamento.CD_ORCAMENTO
                Me.Close()
            End If

        Catch ex As Exception
            ' Any exception, including the Excessao raised for a failed save, is reported through
            ' Trata_Erros with the current method's name appended. Finally then rolls back.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' Runs on every exit from the Try, including the Exit Sub after a validation message,
            ' so a half-written budget is never left behind.
            If Transacao_Aberta Then ConexaoBd.CnBanco.RollbackTrans()
        End Try
    End Sub

    ''' <summary>
    ''' Does the same work as Gerar_Orcamento but writes an order instead of a budget. The customer
    ''' comes from the entity box and the header gets a freight code. Line objects are filled
    ''' through their CD_ITEM and CD_PEDIDO properties rather than a constructor, so no source entry
    ''' code is passed.
    ''' </summary>
    Private Sub Gerar_Pedido()
        Dim Transacao_Aberta As Boolean = False
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            Dim Declaracao_Sql, Complemento_Sql, Mensagem1 As String
            Dim Itens_Marcados As Boolean = False

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            Application.DoEvents()

            dgv_Pesquisa.EndEdit()

            '-cria um objeto command builder para gerenciar as atualizacoes no banco de dados
            Dim objCommandBuilder As New OleDbCommandBuilder(Dt_Adapter)
            '--captura somente as linas alteradas
            Dim ds_Alteracoes As DataTable = Ds_Pesquisa.Tables(0).GetChanges

            For i As Integer = 0 To dgv_Pesquisa.RowCount - 1
                If Not IsDBNull(dgv_Pesquisa.Rows(i).Cells("X_GERAR").Value) Then
                    If dgv_Pesquisa.Rows(i).Cells("X_GERAR").Value = 1 Then
                        Itens_Marcados = True
                        Exit For
                    End If
                End If
            Next

            If Not Itens_Marcados Then
                MsgBox("NENHUM ITEM SELECIONADO!", MsgBoxStyle.Exclamation, My.Application.Info.Title) : Exit Sub
            End If

            If MsgBox("Confirma Gerar Lançamento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            '--cria a tabela de vendas
            Dim Tabela_Pedido As New Pedidos
            ' Item and service sequence numbers for the order, counted separately and starting at
            ' 1.
            Dim Codigo_Item, Codigo_Servico As Long

            Tabela_Pedido.CD_FILIAL = Codigo_Filial
            Tabela_Pedido.CD_EMPRESA = Codigo_Empresa
            Tabela_Pedido.CD_CLIENTE = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(txt_Entidade_Gerar.Text))
            Tabela_Pedido.CD_CARTEIRA = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(txt_Carteira_Gerar.Text))
            Tabela_Pedido.CD_FORMA_PAGAMENTO = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(txt_FrPagto_Gerar.Text))
            Tabela_Pedido.CD_VENDEDOR = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(txt_Vendedor_Gerar.Text))
            Tabela_Pedido.CD_VENDEDOR_INDICADOR = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(txt_Vendedor_Indicador_Venda_Gerar.Text))
            Tabela_Pedido.CD_TRANSPORTADOR = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(txt_Transportador_Gerar.Text))
            Tabela_Pedido.DT_EMISSAO = New Validar_Valores().Date_Validate(New Opcoes_Validar_Valores(Dt_Servidor_Login))
            Tabela_Pedido.DT_ENTREGA = New Validar_Valores().Date_Validate(New Opcoes_Validar_Valores(txt_DtEntrega_Gerar.Text))
            Tabela_Pedido.DT_ATUALIZACAO = Busca_DataHora_Servidor(4)
            ' The customer's default freight code wins when it is numeric; otherwise the general
            ' default is used. If neither is numeric, CD_FRETE is not set.
            If IsNumeric(Cod_Frete_Padrao_Cliente) Then
                Tabela_Pedido.CD_FRETE = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(Cod_Frete_Padrao_Cliente))
            ElseIf IsNumeric(Cod_Frete_Padrao) Then
                Tabela_Pedido.CD_FRETE = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(Cod_Frete_Padrao))
            End If
            ' The transaction starts only after every header value has been read from the form, so
            ' an error while reading the form leaves nothing open to roll back.
            ConexaoBd.CnBanco.BeginTrans() : Transacao_Aberta = True
            Tabela_Pedido.Gravar()

            If Tabela_Pedido.FALHA_VALIDACAO IsNot Nothing Then
                MsgBox(Tabela_Pedido.FALHA_VALIDACAO.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            ElseIf Tabela_Pedido.FALHA IsNot Nothing Then
                Throw New Excessao(Tabela_Pedido.FALHA.Message, Tabela_Pedido.FALHA)
            End If

            Codigo_Item = 1
            Codigo_Servico = 1
            ' Each object is created once here and replaced after every successful save. That
            ' keeps values such as CD_CME from carrying over to the next row.
            Dim Itens_Pedidos As New Pedidos_Itens
            Dim Servicos_Pedidos As New Pedidos_Servicos

            For i As Integer = 0 To dgv_Pesquisa.RowCount - 1
                If Not IsDBNull(dgv_Pesquisa.Rows(i).Cells("X_GERAR").Value) Then
                    If dgv_Pesquisa.Rows(i).Cells("X_GERAR").Value = 1 Then

                        If dgv_Pesquisa.Rows(i).Cells("X_SERVICO").Value = 0 Then
                            ' CD_PEDIDO comes from the header saved above, so the header must be
                            ' saved before this loop starts.
                            Itens_Pedidos.CD_ITEM = Codigo_Item
                            Itens_Pedidos.CD_PEDIDO = Tabela_Pedido.CD_PEDIDO
                            Itens_Pedidos.CD_MATERIAL = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("CD_MATERIAL").Value))
                            Itens_Pedidos.DS_MATERIAL = dgv_Pesquisa.Rows(i).Cells("DS_MATERIAL").Value
                            Itens_Pedidos.DS_UNIDADE = dgv_Pesquisa.Rows(i).Cells("DS_UNIDADE").Value
                            Itens_Pedidos.VL_UNITARIO = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("VL_UNITARIO").Value))
                            Itens_Pedidos.NR_QUANTIDADE = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("NR_QUANTIDADE").Value))
                            Itens_Pedidos.VL_TOTAL = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("VL_TOTAL").Value))
                            Itens_Pedidos.AL_ICMS = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("AL_ICMS").Value))
                            Itens_Pedidos.PR_REDUCAO = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("PR_REDUCAO").Value))
                            Itens_Pedidos.AL_IPI = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("AL_IPI").Value))
                            Itens_Pedidos.Al_ICMS_SUBST = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("Al_ICMS_SUBST").Value))
                            Itens_Pedidos.AL_MARGEM_SUBST = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("AL_MARGEM_SUBST").Value))
                            Itens_Pedidos.PR_REDUCAO_ST = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("PR_REDUCAO_ST").Value))
                            Itens_Pedidos.CD_LOTE = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("CD_LOTE").Value))
                            Itens_Pedidos.CD_ALMOXARIFADO = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("CD_ALMOXARIFADO").Value))


                            If IsNumeric(dgv_Pesquisa.Rows(i).Cells("CD_CME").Value) Then
                                Itens_Pedidos.CD_CME = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("CD_CME").Value))
                                Itens_Pedidos.DS_CME = dgv_Pesquisa.Rows(i).Cells("DS_CME").Value
                            End If
                            ' As in the budget, the seller comes from the form for every item
                            ' line.
                            Itens_Pedidos.CD_VENDEDOR = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(txt_Vendedor_Gerar.Text))

                            Itens_Pedidos.Gravar()

                            If Itens_Pedidos.FALHA_VALIDACAO IsNot Nothing Then
                                MsgBox(Itens_Pedidos.FALHA_VALIDACAO.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Exit Sub
                            ElseIf Itens_Pedidos.FALHA IsNot Nothing Then
                                Throw New Excessao(Itens_Pedidos.FALHA.Message, Itens_Pedidos.FALHA)
                            End If
                            ' This reset is needed because the item object is filled through
                            ' properties and never rebuilt by a constructor.
                            Itens_Pedidos = New Pedidos_Itens
                            Codigo_Item += 1
                        Else
                            ' Services are numbered from their own counter, independently of the
                            ' items. Example: ticked rows service, material, service give services
                            ' 1 and 2 and item 1.
                            Servicos_Pedidos.CD_ITEM = Codigo_Servico
                            Servicos_Pedidos.CD_PEDIDO = Tabela_Pedido.CD_PEDIDO
                            Servicos_Pedidos.CD_SERVICO = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("CD_MATERIAL").Value))
                            Servicos_Pedidos.DS_SERVICO = dgv_Pesquisa.Rows(i).Cells("DS_MATERIAL").Value
                            Servicos_Pedidos.DS_UNIDADE = dgv_Pesquisa.Rows(i).Cells("DS_UNIDADE").Value
                            Servicos_Pedidos.VL_UNITARIO = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("VL_UNITARIO").Value))
                            Servicos_Pedidos.NR_QUANTIDADE = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("NR_QUANTIDADE").Value))
                            Servicos_Pedidos.VL_TOTAL = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("VL_TOTAL").Value))
                            Servicos_Pedidos.CD_VENDEDOR = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(txt_Vendedor_Gerar.Text))

                            If IsNumeric(dgv_Pesquisa.Rows(i).Cells("CD_CME").Value) Then
                                Servicos_Pedidos.CD_CME = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(dgv_Pesquisa.Rows(i).Cells("CD_CME").Value))
                                Servicos_Pedidos.DS_CME = dgv_Pesquisa.Rows(i).Cells("DS_CME").Value
                            End If

                            Servicos_Pedidos.Gravar()

                            If Servicos_Pedidos.FALHA_VALIDACAO IsNot Nothing Then
                                MsgBox(Servicos_Pedidos.FALHA_VALIDACAO.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Exit Sub
                            ElseIf Servicos_Pedidos.FALHA IsNot Nothing Then
                                Throw New Excessao(Servicos_Pedidos.FALHA.Message, Servicos_Pedidos.FALHA)
                            End If
                            Servicos_Pedidos = New Pedidos_Servicos
                            Codigo_Servico += 1
                        End If
                    End If
                End If
            Next
            ' After the commit the flag is false, so the Finally below leaves the saved order in
            ' place.
            ConexaoBd.CnBanco.CommitTrans() : Transacao_Aberta = False

            ' The order code is handed back through Codigo_Pesquisado, and the form closes, only
            ' when Gravar produced a positive code.
            If Tabela_Pedido.CD_PEDIDO > 0 Then
                MsgBox("LANÇAMENTO GERADO COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
                Codigo_Pesquisado = Tabela_Pedido.CD_PEDIDO
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' Rolls back the header and all the lines saved so far after any exception or early
            ' Exit Sub that happens between BeginTrans and CommitTrans.
            If Transacao_Aberta Then ConexaoBd.CnBanco.RollbackTrans()
        End Try
    End Sub
End Class
