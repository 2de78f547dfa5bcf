' Handles the item grid of a billing note. The form's shortcut keys route to Novo, Gravar,
' Alterar, Excluir, Cancelar, Relatorio and Close, while Load builds the services the form shares.
' Closing releases the module recordsets and makes frm_Notas_Faturamento re-locate the same note.
' One routine rewrites each item's unit price from the product's second sale price, reruns the
' stored procedures for taxes, totals and volumes, and then reloads the current item.
' Codigo_Pesquisado is set just before each Localizar call, here and on the parent form.
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Filial
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento.NotaVenda
Imports Mivorio.Empresarial.Negocios.Fcp
Imports Mivorio.Empresarial.Negocios.Fcp.Enum
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Negocios.ReformaTributaria.Enum
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Imports Mivorio.Empresarial.Repositorio.FilialRepositorio
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Utilitarios.Enums
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.BD.Tabelas

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

    ' Mode passed to ComFocus/SemFocus: lookup hint / white back colour.
    Private Enum EDatas As Byte
        Data = 1
    End Enum

    Private Const Falso As Boolean = False
    Private Const Verdadeiro As Boolean = True

#Region "Variaveis Staticas"

    ''' <summary>
    ''' Read only in Load, where it enables the vendor text box and its button together, so changing
    ''' it after Load leaves both controls as they were.
    ''' </summary>
    Dim X_Permite_Alterar_Vendedor As Boolean
#End Region

    ''' <summary>
    ''' Only items whose VL_VENDA_DOIS is above zero are changed, and all writes go straight through
    ''' CnBanco. The order is save and validate, update each item, then recompute tax per item and
    ''' totals per note, and finally refresh the screen.
    ''' </summary>
    Private Sub Atualizar_Valor_Unitario_Com_Base_Valor_Unitario_VendaDois_Cad_Produto()

        '************************************************************************************************************
        '* Esta rotina somente se aplica para Clientes que tem um Valor de Venda para vários Fornecedores, no caso * 
        '* de cada produto. Caso não utilizem esta metodologia, não podem utilizar esta funcionalidade              *
        '************************************************************************************************************
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando dados do documento atual."
            ' DoEvents lets the status bar repaint before the blocking database work starts.
            Application.DoEvents()

            ' An empty grid exits silently and leaves the status text set.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' Documents with Recebido or Fechado status cannot be repriced.
            If {EStatusLancamento.Recebido, EStatusLancamento.Fechado}.Contains(_statusLancamento) Then
                MsgBox("Atenção!. O Documento Atual já se Encontra Faturado.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            ' If the total text is not numeric, CDbl throws and the Catch block reports it; a zero
            ' or negative total stops here.
            If CDbl(ed_VlTotal.Text) <= 0 Then
                MsgBox("Documento sem Valor.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' DefaultButton2 makes No the default answer, so pressing Enter cancels.
            If MsgBox("Confirma Atualizar Valor Unitário?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            Gravar(0, Falso)                ' VERIFICA ITENS OBRIGATÓRIOS E CALCULAR VALOR DO LANÇAMENTO PARA A NOTA

            ' If Gravar left errors on the shared ErrorProvider, focus moves to the first one and
            ' nothing is updated.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Itens da Nota Atual."
            Application.DoEvents()

            Dim TbBusca As New Recordset
            Dim str As String
            Dim Vaz As Object

            With TbBusca
                .ActiveConnection = CnBanco
                ' A client-side cursor is needed for RecordCount to hold the real row count below.
                .CursorLocation = CursorLocationEnum.adUseClient

                str = "SELECT CD_LANCAMENTO" & _
                      ", CD_ITEM" & _
                      ", CD_MATERIAL" & _
                      ", CD_CME" & _
                      ", VL_VENDA_DOIS" & _
                      " FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS_PESQUISA" & _
                      " WHERE CD_LANCAMENTO = " & CLng(ed_Lancamento.Text)

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbBusca, str)
                str = String.Empty

                If .RecordCount > 0 Then
                    While Not .EOF
                        ' A Null in VL_VENDA_DOIS makes CDbl throw, which ends the loop and leaves
                        ' earlier rows already updated.
                        If CDbl(.Fields("VL_VENDA_DOIS").Value) > 0 Then
                            ' CDbl turned into text follows the locale's decimal separator, so
                            ' 12,5 becomes 12.5 before it is placed in the SQL.
                            CnBanco.Execute("UPDATE TBL_NOTAS_FATURAMENTO_ITENS SET VL_UNITARIO = " & Replace(CDbl(.Fields("VL_VENDA_DOIS").Value), ",", ".") & " WHERE CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value & " AND CD_ITEM =" & .Fields("CD_ITEM").Value & " AND CD_MATERIAL = " & .Fields("CD_MATERIAL").Value, Vaz)
                            ' Must run after the unit price update, because it reads the new
                            ' VL_UNITARIO: 12.5 × 4 units gives VL_TOTAL 50.
                            CnBanco.Execute("UPDATE TBL_NOTAS_FATURAMENTO_ITENS SET VL_TOTAL = VL_UNITARIO * NR_QUANTIDADE WHERE CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value & " AND CD_ITEM =" & .Fields("CD_ITEM").Value & " AND CD_MATERIAL = " & .Fields("CD_MATERIAL").Value, Vaz)

                            ' Taxes are recalculated per item, keyed by note, item, CME and
                            ' material, once the item's price and total are final.
                            CnBanco.Execute(" SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO " & CLng(ed_Lancamento.Text) & " , " & .Fields("CD_ITEM").Value & ", " & .Fields("CD_CME").Value & ", " & .Fields("CD_MATERIAL").Value, Vaz)
                        End If

                        .MoveNext()
                    End While

                    ' Runs once, after every item update, and only when the note had rows.
                    GravarMD5("CD_LANCAMENTO = " & CLng(ed_Lancamento.Text), "TBL_NOTAS_FATURAMENTO_ITENS")
                End If

                .Close()
                TbBusca = Nothing
            End With

            ' Note totals and volumes are recomputed even when no item qualified for repricing.
            CnBanco.Execute("SP_TOTAL_NOTAS_FATURAMENTO " & CLng(ed_Lancamento.Text), Vaz)
            CnBanco.Execute("SP_CALCULA_VOLUMES_NOTAS_FATURAMENTO " & CLng(ed_Lancamento.Text) & " , " & Codigo_Empresa, Vaz)

            MsgBox("DADOS DOS PRODUTOS ATUALIZADOS DE ACORDO COM VALORES ATUAIS DE VENDA!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Reloads the item that was being shown; a non-numeric item field falls back to item
            ' 1.
            If IsNumeric(ed_Item.Text) Then
                Codigo_Pesquisado = CLng(ed_Item.Text)
            Else
                Codigo_Pesquisado = 1
            End If
            Localizar()
            Carrega_Totais_Itens()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Notas_Faturamento_Itens_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' Runs before any recordset is released, using the header recordset, which stays open
            ' here.
            Set_Registro_Bloqueado(Verdadeiro, 0, TbNotaFaturamentoCabecalho, Me)
            ' Each recordset is closed only when it is open, because closing one that is already
            ' closed raises an ADO error.
            If TbNotaFaturamentoItens.State = ObjectStateEnum.adStateOpen Then TbNotaFaturamentoItens.Close()
            TbNotaFaturamentoItens = Nothing
            If TbNotaFaturamento_Total.State = ObjectStateEnum.adStateOpen Then TbNotaFaturamento_Total.Close()
            TbNotaFaturamento_Total = Nothing

            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            ' Passes the note code back so the parent form moves to the same note.
            Codigo_Pesquisado = CLng(ed_Lancamento.Text)
            frm_Notas_Faturamento.Localizar()

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Notas_Faturamento_Itens_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            ' Every shortcut below fires only without Shift, runs its action and exits, so at most
            ' one action runs per key press.
            If e.KeyCode = Cd_Novo And e.Shift = Falso Then
                e.Handled = Falso
                Novo(0)
                If txt_Produto.Enabled Then
                    txt_Produto.Focus()
                End If
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = Falso Then
                e.Handled = Falso
                Gravar(0, Falso)
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = Falso Then
                e.Handled = Falso
                Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = Falso Then
                e.Handled = Falso
                Alterar()
                Exit Sub
            End If

            ' atalho para o botão Excluir
            If (e.KeyCode = Cd_Excluir) And (e.Shift = Falso) Then
                e.Handled = Falso
                Excluir()
                Exit Sub
            End If

            ' atalho para o botão Cancelar
            If (e.KeyCode = Cd_Cancelar) And (e.Shift = Falso) Then
                e.Handled = Falso
                ' Focus is placed on the product field before Cancelar runs.
                If txt_Produto.Enabled Then
                    txt_Produto.Focus()
                End If
                Cancelar()
                Exit Sub
            End If

            If (e.KeyCode = Cd_InfoTab) And (e.Shift = Falso) Then
                e.Handled = Falso
                Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO_ITENS", "SEL_NOTAS_FATURAMENTO_ITENS")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = Falso Then
                e.Handled = Falso
                ' Close raises FormClosing, so the unsaved-changes prompt still applies.
                Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Notas_Faturamento_Itens_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Reopens the header recordset for the note whose code is shown on frm_Notas_Faturamento, with
    ''' a dynamic cursor and pessimistic locking. It does nothing when that recordset is Nothing,
    ''' and it calls Loading_Fim only when no row is found.
    ''' </summary>
    Private Sub CarregaRecordNota()

        If TbNotaFaturamentoCabecalho IsNot Nothing Then
            With TbNotaFaturamentoCabecalho
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                Loading_Principal(Verdadeiro)
                .Open("SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & CLng(frm_Notas_Faturamento.lbl_Cod.Text) & "", , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                If .RecordCount = 0 Then
                    Loading_Fim()
                    Exit Sub
                End If

            End With

        End If

    End Sub

    Private Sub frm_Notas_Faturamento_Itens_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The TabOrderManager is created before the Try block, so a failure in its constructor is
        ' not caught here.
        Dim Util As New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            _empresaRepositorio = New EmpresaRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

            Util.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            pnl_ValorUnitarioSt.Visible = Falso
            txt_Vendedor.Enabled = X_Permite_Alterar_Vendedor
            btn_Vendedor.Enabled = X_Permite_Alterar_Vendedor

            ' The costs button state is set before any service is built, using FilialRepositorio
            ' directly.
            VerificarUtilizacaoDesdobramentoCusto()

            ' The stock, lot, tax reform, classification, entity, FCP and search services all
            ' share _bancoContexto. NotaFiscalVendaServico receives a separate kernel Get, and
            ' whether that returns the same instance depends on the kernel binding.
            _bancoContexto = IoC.Kernel.Get(Of BancoContexto)()
            _faturamentoRepositorio = New FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _notaFiscalVendaServico = New NotaFiscalVendaServico(RepositorioBaseEmpresarial.ObterInstancia, IoC.Kernel.Get(Of BancoContexto)())
            _notaVendaServico = New NotaVendaServico(RepositorioBaseEmpresarial.ObterInstancia)
            _faturamentoServicoBusca = New FaturamentoServicoBusca(_bancoContexto)

            _estoqueServico = New EstoqueServico(_bancoContexto, RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, Codigo_Usuario)
            _loteServico = New LoteServico(_bancoContexto, RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial)
            _reformaTributariaServico = New ReformaTributariaServico(RepositorioBaseEmpresarial.ObterInstancia, _bancoContexto)
            _classificacaoTributariaServico = New ClassificacaoTributariaServico(_bancoContexto)
            _entidadeServico = New BuscaEntidadeServico(_bancoContexto)

            _fcpServico = New FcpServico(_bancoContexto, Codigo_Filial, Codigo_Empresa)


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub VerificarUtilizacaoDesdobramentoCusto()

        Dim servico As FilialRepositorio = New FilialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
        Dim dadosFilial As Filial = servico.ObterFilial(Codigo_Filial, Codigo_Empresa)

        ' Costs breakdown is allowed for any regime above zero except 2. For example, 0 disables
        ' the button, 1 enables it, 2 disables it and 3 enables it.
        Me.btnCustos.Enabled = (dadosFilial.NumeroRegimeApuracaoCustos > 0 AndAlso dadosFilial.NumeroRegimeApuracaoCustos <> 2)

    End Sub

    Private Sub frm_Notas_Faturamento_Itens_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' The prompt applies only to users with the X_Alterar permission. A disabled Edit
            ' button is taken to mean an edit is open and not yet saved.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then

                    Select Case MsgBox(Me.Text + " não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = Verdadeiro
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' After saving, the check on the next lines still cancels the close if
                            ' Gravar left errors on the ErrorProvider.
                            Gravar(0, Falso)
                        Case MsgBoxResult.No
                            ' Clearing the provider lets the error check below return False, so
                            ' the form closes without saving.
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                    End Select

                End If

                ' An error still showing on the shared ErrorProvider keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try


    End Sub

    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        ' The trailing 0 is the mode that SemFocus later receives as EDatas.Data.
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, EDatas.Data)
    End Sub

    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The search key opens the same product lookup as the button, passing the key event
            ' arguments as the event arguments.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Each typed character is replaced by the one Letras returns for it.
        e.KeyChar = CChar(Letras(e.KeyChar, Verdadeiro))
    End Sub

End Class
