' Turns the requisition shown on the form into an Orçamento-DAV, and also handles the form's
' closing, its keyboard shortcuts and its toolbar buttons. Gera_Orcamento_Dav checks the form's
' fields and the configured defaults, refuses a requisition that already produced an orçamento,
' and asks the user to confirm. Inside one transaction it then copies the header, each item (with
' tax rates) and each service from the SEL_REQUISICAO views into the TBL_ORCAMENTOS tables, and
' sets the requisition's status to 3. The toolbar buttons send configured key codes that the
' KeyDown handler turns into actions. Closing the form saves the observation text and closes the
' open recordsets.
Imports System.Linq.Expressions
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Menu
Imports Mivorio.Empresarial.Entities.Comercial.Vendas
Imports Mivorio.Empresarial.Entities.Core.Seguranca
Imports Mivorio.Empresarial.Entities.Estoque
Imports Mivorio.Empresarial.Entities.Estoque.Enumeracoes
Imports Mivorio.Empresarial.Entities.Estoque.TabelaPreco
Imports Mivorio.Empresarial.Icms
Imports Mivorio.Empresarial.Repositorio.Comercial.Cliente
Imports Mivorio.Empresarial.Repositorio.Estoque
Imports Mivorio.Empresarial.Repositorio.Fiscal
Imports Mivorio.Empresarial.Repositorio.Tabelas
Imports Mivorio.Empresarial.UI.Utils.Extensions
Imports System.Data.Common
Imports ADODB
Imports Mivorio.Empresarial.Design.Popup

Partial Public Class frm_Requisicao
    Inherits System.Windows.Forms.Form

#Region " Declaração de Variaveis "

#End Region


#Region " Botões... "

    Private Sub Gera_Orcamento_Dav()
        Try
            ' With no numeric code in lbl_Cod, no requisition is loaded, so the method returns
            ' without any message.
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Produtos na Requisição Atual."
            Application.DoEvents()
            ' A requisition with zero item rows is refused before any other check, so an empty
            ' orçamento is never created.
            If Busca_Count("TBL_REQUISICAO_ITENS", "CD_REQUISICAO = " & lbl_Cod.Text) <= 0 Then
                MsgBox("Nenhum Produto Lançado na Requisição Atual!" & vbCrLf & "Impossível Gerar o Orçamento.",
                       vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' The default freight and delivery-term codes are written into every header and can't
            ' come from the form, so generation stops until both are configured.
            If IsNumeric(Me.Cod_Frete_Padrao) = False Then
                MsgBox("Código do Frete Padrão não Configurado!" & vbCrLf &
                       "Verifique as Configurações." & vbCrLf & "[Menu / Estoque / Requisições / Configurações]", vbExclamation, My.Application.Info.Title)
                Exit Sub
            ElseIf IsNumeric(Me.Cod_PrEntrega_Padrao) = False Then
                MsgBox("Código do Prazo de Entrega Padrão não Configurado!" & vbCrLf &
                       "Verifique as Configurações." & vbCrLf & "[Menu / Estoque / Requisições / Configurações]", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' These three checks only mark the fields and don't exit, so every missing code is
            ' flagged in one pass before Verifica_ErrorProvider decides whether to stop.
            If IsNumeric(txt_Carteira.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_FrPagto.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Vendedor.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                ' Moves focus to the first control that carries an error so the user can correct
                ' it at once.
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim TbOrcamento As New ADODB.Recordset
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Dim Sql As String
            Dim Qtd_Sem_Saldo As Object
            Dim Verifica_Sem_Saldo As Boolean = False
            Application.DoEvents()
            Dim Cd_Orcamento As Long
            With TbOrcamento
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' A requisition may feed at most one orçamento, so any TBL_ORCAMENTOS row already
            ' linked to this requisition blocks a second generation.
            Sql = "SELECT CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE CD_REQUISICAO = " & lbl_Cod.Text
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbOrcamento, Sql)

            Sql = String.Empty

            If TbOrcamento.RecordCount > 0 Then
                MsgBox("Atenção Orçamento-Dav já gerado com essa Requisição!" & vbCrLf &
                       "Código do Lançamento do Orçamento: " & TbOrcamento.Fields("CD_ORCAMENTO").Value,
                       vbExclamation, My.Application.Info.Title)
                TbOrcamento.Close()
                TbOrcamento = Nothing
                Exit Sub
            End If

            ' The returned value is tested below only when it isn't Nothing, and a positive count
            ' means some items have no balance left to invoice.
            Qtd_Sem_Saldo = _estoqueRepositorio.BuscarRequisicaoItemSemSaldo(lbl_Cod.Text)

            TbOrcamento.Close()
            TbOrcamento = Nothing

            ' AndAlso ensures a Nothing result is never compared with zero; Nothing falls through
            ' to the normal confirmation prompt.
            If Not Qtd_Sem_Saldo Is Nothing AndAlso Qtd_Sem_Saldo > 0 Then
                ' DefaultButton2 makes No the default, so pressing Enter cancels instead of
                ' generating.
                If MsgBox("Saldo a Faturar Indisponível!" &
                        vbCrLf & "Deseja gerar Orçamento Dav dos itens que possuem Saldo a Faturar?", MsgBoxStyle.Question +
                        MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                        My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                ' Remembering the partial choice makes the item insert further down add its
                ' quantity condition.
                Verifica_Sem_Saldo = True
            ElseIf MsgBox("Confirma Geração para Orçamento-Dav da Requisição Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo +
                     MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Every write from here on runs inside this transaction, so a failure in the header,
            ' item or service inserts is rolled back by the Catch block.
            If Transacao_Iniciar(Me) = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Dav."
            Application.DoEvents()

            ' Copies the header in one INSERT…SELECT from SEL_REQUISICAO. Status is fixed at 1,
            ' payment and carteira come from the form, freight and delivery term from the
            ' configured defaults, and both user columns get the current user. The literals
            ' 'Inclusos', '30 Dias' and '-' fill the taxes, validity and attention fields.
            CnBanco.Execute("INSERT INTO dbo.TBL_ORCAMENTOS(" &
                    "CD_EMPRESA, CD_FILIAL, CD_STATUS, CD_ENTIDADE, " &
                    "     CD_FORMA_PAGAMENTO,          CD_CARTEIRA,                  CD_FRETE," &
                    "                 CD_PRAZO_ENTREGA,         CD_VENDEDOR,     CD_USUARIO," &
                    "             CD_USUARIOAT,        DS_IMPOSTOS, DS_OBS,  DS_VALIDADE, DT_CADASTRO," &
                    " DT_ATUALIZACAO, DT_EMISSAO, DT_ENTREGA, DS_ATENCAO, VL_TOTAL," &
                    " NR_ITENS, DS_ENTIDADE_DIGITADA, VL_SERVICOS, VL_MATERIAIS, VL_DESCONTO_ITENS," &
                    " CD_REQUISICAO)" &
                    " SELECT" &
                    "						    CD_EMPRESA, CD_FILIAL, 1,         CD_ENTIDADE, " &
                    " " & txt_FrPagto.Text & ", " & txt_Carteira.Text & ", " & ' CD_FORMA_PAGAMENTO,          CD_CARTEIRA,                  CD_FRETE,
                         Cod_Frete_Padrao & ", " & Cod_PrEntrega_Padrao & ", CD_VENDEDOR, " & ' CD_PRAZO_ENTREGA,         CD_VENDEDOR,     CD_USUARIO,
                    Codigo_Usuario & ", " & Codigo_Usuario & ", 'Inclusos',   DS_OBS, '30 Dias',    GETDATE(),   GETDATE(),      " & ' CD_USUARIOAT,        DS_IMPOSTOS, DS_OBS,  DS_VALIDADE, DT_CADASTRO, 
                    "DT_EMISSAO, DT_ENTREGA, '-',        VL_TOTAL, NR_ITENS, DS_ENTIDADE,          VL_SERVICOS, VL_MATERIAIS, VL_DESCONTO_ITEM, " & ' DT_ATUALIZACAO, DT_EMISSAO, DT_ENTREGA, DS_ATENCAO, VL_TOTAL
                     " CD_REQUISICAO" &
                     " FROM dbo.SEL_REQUISICAO" &
                     " WHERE CD_REQUISICAO = " + lbl_Cod.Text)

            ' Read right after the header insert and before any item insert, so the identity
            ' returned belongs to the new header; every item and service row uses it as
            ' CD_ORCAMENTO.
            Cd_Orcamento = Busca_Identity("DBO.TBL_ORCAMENTOS")

            ' Runs for the header inside the transaction, before the item and service rows exist.
            GravarMD5($"CD_ORCAMENTO = {Cd_Orcamento}", "TBL_ORCAMENTOS", "")

            Dim Tb_Req_Itens As New ADODB.Recordset
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados Produtos."
            Application.DoEvents()
            With Tb_Req_Itens
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Sql = "SELECT * FROM DBO.SEL_REQUISICAO_ITENS WHERE CD_REQUISICAO = " + lbl_Cod.Text
            Tb_Req_Itens.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)


            Sql = String.Empty
            Do While Tb_Req_Itens.EOF = False
                ' The insert below reads Cod_CME, Ds_CME and the ICMS rate fields right after this
                ' call for the same material, so the call must come first in each pass.
                Get_Impostos(False, Tb_Req_Itens.Fields("CD_MATERIAL").Value)
                frm_Principal.st_Status.Text = "Aguarde... Gerando Itens."
                Application.DoEvents()
                ' Rates are written as SQL numeric literals: CDbl then Replace swaps the decimal
                ' comma, so 18,5 under a comma-decimal culture becomes 18.5. A blank Ds_CME or a
                ' non-numeric Cod_CME becomes NULL, and quotes in Ds_CME are doubled. In partial
                ' mode a condition on NR_QUANTIDADE > 0 is appended to the WHERE clause.
                CnBanco.Execute("INSERT INTO dbo.TBL_ORCAMENTOS_ITENS(" &
                      "CD_ORCAMENTO,           CD_ITEM,     CD_CME, " &
                      "                                          DS_CME, " &
                      "                                                 CD_MATERIAL, " &
                      "    CD_USUARIO,             CD_USUARIOAT,       DS_MATERIAL, DS_UNIDADE, DT_CADASTRO, " &
                      "DT_ATUALIZACAO, NR_QUANTIDADE,     AL_ICMS, " &
                      "                                       Al_ICMS_SUBST, " &
                      "                                    AL_MARGEM_SUBST, " &
                      "                                    PR_REDUCAO, " &
                      "                                  VL_UNITARIO, VL_TOTAL, CD_LOTE, VL_DESCONTO, PR_DESCONTO, DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO" &
                      ")" &
                      "SELECT					 	     " & Cd_Orcamento & ",  CD_ITEM, " & IIf(IsNumeric(Cod_CME), Cod_CME, "NULL") & ", " &
                      IIf(Trim(Ds_CME) <> "", "'" & Replace(Ds_CME, "'", "''") & "'", "NULL") & ", CD_MATERIAL, " &
                      Codigo_Usuario & ", " & Codigo_Usuario & ", DS_MATERIAL, DS_UNIDADE, GETDATE(),   GETDATE(),      NR_QUANTIDADE, " &
                      Replace(CDbl(Aliquota_ICMS), ",", ".") & ", " &
                      Replace(CDbl(Aliquota_ICMS_ST), ",", ".") & ", " &
                      Replace(CDbl(Aliquota_Margem_ST), ",", ".") & ", " &
                      Replace(CDbl(Pr_Reducao_ICMS), ",", ".") &
                      ", VL_UNITARIO, VL_TOTAL, CD_LOTE, VL_DESCONTO, PR_DESCONTO, DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO" &
                      " FROM dbo.SEL_REQUISICAO_ITENS" &
                      " WHERE CD_REQUISICAO = " & lbl_Cod.Text &
                      " AND CD_ITEM = " & Tb_Req_Itens.Fields("CD_ITEM").Value &
                      IIf(Verifica_Sem_Saldo, "AND NR_QUANTIDADE > 0", ""))

                ' Called once per requisition item with the new orçamento code and that item's
                ' CD_ITEM, tagged "ORCAMENTO_ITEM".
                Atualiza_Registro_D4(Cd_Orcamento, Tb_Req_Itens.Fields("CD_ITEM").Value,
                                     "ORCAMENTO_ITEM", False, 0)


                Tb_Req_Itens.MoveNext()
            Loop
            Tb_Req_Itens.Close()
            Tb_Req_Itens = Nothing

            Dim Tb_Req_Servicos As New ADODB.Recordset
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados Serviços."
            Application.DoEvents()
            With Tb_Req_Servicos
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Sql = "SELECT * FROM DBO.SEL_REQUISICAO_SERVICOS WHERE CD_REQUISICAO = " + lbl_Cod.Text
            Tb_Req_Servicos.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)


            Sql = String.Empty
            ' Services are copied row by row like items, but without tax lookup and without the
            ' positive-quantity filter, so partial mode doesn't affect them.
            Do While Tb_Req_Servicos.EOF = False
                frm_Principal.st_Status.Text = "Aguarde... Gerando Serviços."
                Application.DoEvents()
                CnBanco.Execute("INSERT INTO dbo.TBL_ORCAMENTOS_SERVICOS(" &
                      "CD_ORCAMENTO,           CD_ITEM, CD_SERVICO, DS_SERVICO, DS_UNIDADE, " &
                      "    CD_USUARIO,             CD_USUARIOAT,       NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DT_CADASTRO, DT_ATUALIZACAO, " &
                      "DS_OBS" &
                      ")" &
                      "SELECT							     " & Cd_Orcamento & ", CD_ITEM, CD_SERVICO, DS_SERVICO, DS_UNIDADE, " &
                      Codigo_Usuario & ", " & Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, GETDATE(),   GETDATE(),      DS_OBS" &
                      " FROM dbo.SEL_REQUISICAO_SERVICOS" &
                      " WHERE CD_REQUISICAO = " & lbl_Cod.Text &
                      " AND CD_ITEM = " & Tb_Req_Servicos.Fields("CD_ITEM").Value)

                ' Same per-row call as for items, tagged "ORCAMENTO_SERVICO".
                Atualiza_Registro_D4(Cd_Orcamento, Tb_Req_Servicos.Fields("CD_ITEM").Value,
                                     "ORCAMENTO_SERVICO", False, 0)


                Tb_Req_Servicos.MoveNext()
            Loop
            Tb_Req_Servicos.Close()
            Tb_Req_Servicos = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Pedido"
            Application.DoEvents()
            ' Status 3 is set inside the same transaction, so the requisition is marked only if
            ' the header, item and service inserts all succeed.
            CnBanco.Execute("UPDATE DBO.TBL_REQUISICAO SET CD_STATUS = 3 WHERE CD_REQUISICAO = " & lbl_Cod.Text)

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' When the commit fails the method returns before the success message and before the
            ' form reloads.
            If Transacao_Finalizar(Me) = False Then Exit Sub

            MsgBox("ORÇAMENTO-DAV GERADO COM SUCESSO, NÚMERO DE LANÇAMENTO: " & Cd_Orcamento, MsgBoxStyle.Information, My.Application.Info.Title)

            ' Localizar reloads the requisition by Codigo_Pesquisado, so the form shows the
            ' updated status.
            Codigo_Pesquisado = lbl_Cod.Text
            Me.Localizar()

            ' Codigo_Pesquisado is then switched to the new orçamento code before frm_Orcamentos
            ' is opened.
            Codigo_Pesquisado = Cd_Orcamento
            ' These calls for the service and item tables run only after the commit and after the
            ' reload.
            GravarMD5($"CD_ORCAMENTO = {Cd_Orcamento}", "TBL_ORCAMENTOS_SERVICOS", "")
            GravarMD5($"CD_ORCAMENTO = {Cd_Orcamento}", "TBL_ORCAMENTOS_ITENS", "")

            ' Any existing instance of frm_Orcamentos is disposed first, so CentraMDIFilho opens a
            ' fresh one; frm_Nome is set to "CHAMOU_CADASTRO" before it opens.
            If Codigo_Pesquisado > 0 Then
                frm_Nome = "CHAMOU_CADASTRO"
                If frm_Orcamentos.IsDisposed = False Then frm_Orcamentos.Dispose()
                CentraMDIFilho(frm_Principal, frm_Orcamentos, 0)
            End If
            Cd_Orcamento = Nothing
        Catch ex As Exception
            ' The rollback has its own empty Try, so an error while cancelling can't hide the
            ' original exception passed to Trata_Erros.
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Carregamento da Tela "

    Private Sub frm_Requisicao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If IsNumeric(lbl_Cod.Text) = True Then
                ' Saves the observation text on close for any loaded requisition, doubling
                ' apostrophes so text like d'água is stored as d''água inside the SQL literal.
                CnBanco.Execute("UPDATE DBO.TBL_REQUISICAO SET DS_OBS = '" & Replace(txt_OBS.Text, "'", "''") & "'" &
                                " WHERE CD_REQUISICAO = " & lbl_Cod.Text)
            End If

            ' State 1 is adStateOpen in ADO; closing only open recordsets avoids the error Close
            ' raises on one that is already closed.
            If TbRequisicao.State = 1 Then TbRequisicao.Close()
            TbRequisicao = Nothing

            If TbRequisicao_Total.State = 1 Then TbRequisicao_Total.Close()
            TbRequisicao_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            ' Libera_Form is called last, after the recordsets are closed.
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Pesquisas "

    ''' <summary>
    ''' Each branch requires Shift to be up, so Shift plus a configured key falls through untouched.
    ''' Every branch exits right away, so one keystroke triggers at most one action.
    ''' </summary>
    Private Sub frm_Requisicao_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' After Novo, focus goes to the client field only if that field is enabled.
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txt_Cliente.Enabled = True Then txt_Cliente.Focus()
                Exit Sub
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' Only users whose permission row allows changes are offered a save before
                ' searching, and only when btn_Editar is disabled and the code in lbl_Cod exists
                ' in TBL_REQUISICAO. Answering No clears the form's error marks.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_REQUISICAO", "CD_REQUISICAO", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo +
                                                          MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Remaining error marks block the search, so a failed or declined save can't be
                ' left behind while a different record loads.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                frm_Nome = Me.Name
                ' frm_Nome is set first so the search form knows which form called it; Localizar
                ' then loads the code it chose.
                Call Centra_Pesquisa(frm_PesqRequisicao, "frm_Requisicao", False, False)
                Call Localizar()
                Exit Sub
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus goes to the client field before Cancelar runs.
                If txt_Cliente.Enabled = True Then txt_Cliente.Focus()
                Call Cancelar()
                Exit Sub
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes both the table and the view name for this form's data.
                Call Informacao_Tabelas(Me, "TBL_REQUISICAO", "SEL_REQUISICAO")
                Exit Sub
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Requisicao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab handles every key press on the form.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Botoes "

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' The configured key's name goes in braces, the SendKeys syntax for named keys, so a
            ' click goes through the same KeyDown path as pressing the key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            ' Editing reuses the shortcut route, so its rules live only in the KeyDown handler.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            ' Deletion reuses the shortcut route as well, sending the key configured in
            ' Cd_Excluir.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
