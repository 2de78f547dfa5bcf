' Runs a service-item entry form inside a sales order, and takes its client, payment method,
' currency, issue date and price table from frm_Pedidos. Load creates the billing repository and
' the tax services, and Shown then applies permissions and configuration and loads the header and
' totals. Validating txt_Servico checks the service code, fills in the description and unit, sets
' the unit price through branch, header-table and payment-method rules, and ends by setting the
' ISS rate. FormClosing offers to save an unfinished edit, and the currency price field converts
' back to the local unit price using the last quote.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Environment
Imports System.Math
Imports System.Reflection.MethodBase
Imports Ninject
Imports Mivorio.Empresarial.Utilitarios
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Partial Public Class frm_Pedidos_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters here: permissions and configuration load before Novo(0) prepares the record,
    ''' and the header and totals load before the payment index is read from frm_Pedidos. Any
    ''' exception, including CLng failing on a non-numeric txt_Status, stops the sequence and goes
    ''' to Trata_Erros.
    ''' </summary>
    Private Sub frm_Pedidos_Servicos_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Alinha_Header()
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Carrega_Configuracoes_Empresa()
            Carrega_Configuracoes_Filial()
            Carrega_Configuracoes_Usuario()
            Cria_TxtFoco(Me)
            ' Both recordsets get the shared connection and client-side cursors before any later
            ' method opens them.
            TbNotaFaturamentoServicos.ActiveConnection = CnBanco
            TbNotaFaturamentoServicos.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            TbNotaFaturamento_Total.ActiveConnection = CnBanco
            TbNotaFaturamento_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Dim ds_Config_Pedidos As New DataSet
            ds_Config_Pedidos = Funcoes.Get_Configuracoes_Pedidos
            ' X_Permitir_Valor_Zerado changes only when the configuration query returns at least
            ' one table with at least one row; otherwise it keeps its previous value.
            If ds_Config_Pedidos.Tables.Count > 0 Then
                If ds_Config_Pedidos.Tables(0).Rows.Count > 0 Then
                    X_Permitir_Valor_Zerado = ds_Config_Pedidos.Tables(0).Rows(0).Item("X_PERMITIR_SERVICO_VALOR_ZERO").ToString
                End If
            End If
            Novo(0)
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()
            Get_Indice_FrPagto(Me, Pr_Indice_Forma_Pagamento, Nr_Metodo_Calculo_Indice_Forma_Pagamento, frm_Pedidos.txt_FrPagto.Text)
            Me.WindowState = FormWindowState.Maximized
            ' The order status in frm_Pedidos decides whether the order is finalized; if so, the
            ' form loads an existing record at once through Localizar with Codigo_Pesquisado set
            ' to 1.
            X_Finalizacao = Busca_Campo_Tabela(GetCurrentMethod().Name, Me.Name, "X_FINALIZACAO", "TBL_STATUS_GLOBAL", "CD_STATUS = " & CLng(frm_Pedidos.txt_Status.Text), "", "")
            If X_Finalizacao = True Then
                Codigo_Pesquisado = 1
                Localizar()
            End If
            ' When another form opened this one as "CHAMOU_CADASTRO", Localizar runs whenever
            ' Codigo_Pesquisado is above zero, including the value 1 set just above.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Tab order is set across first, and the services are built before Shown runs. Each tax and
    ''' billing service takes the shared repository instance, the context resolved from the IoC
    ''' kernel, or both.
    ''' </summary>
    Private Sub frm_Pedidos_Servicos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim _tabOrderMgr As New TabOrderManager(Me)

        Try
            Dim _numeracao As TabOrderManager.TabScheme = TabOrderManager.TabScheme.AcrossFirst
            _tabOrderMgr.SetTabOrder(_numeracao)
            _repositorioFaturamento = New FaturamentoRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
            _pedidoServico = New Faturamento.PedidoServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)())
            _reformaTributariaServico = New ReformaTributaria.ReformaTributariaServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)())
            _classificacaoTributariaServico = New Contabilidade.ClassificacaoTributariaServico(IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)())

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The save prompt appears only for users whose permission row has X_Alterar set and only while
    ''' btn_Editar is disabled, which is the state the code treats as an unsaved edit.
    ''' </summary>
    Private Sub frm_Pedidos_Servicos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then
                    Application.DoEvents()
                    ' DefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.DefaultButton3 + MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' On No, the form disposes itself only when the MDI parent is closing;
                            ' on other close reasons it closes normally.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If

                ' This runs after Yes or No, so closing can still be blocked if
                ' Verifica_ErrorProvider reports errors left on the form's controls.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set to this form's name before the search opens, so the search form can tell
    ''' which form called it; tax rates are then recalculated for the chosen CME.
    ''' </summary>
    Private Sub btn_CME_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
            Get_Aliquota_Impostos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Servico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Servico.GotFocus
        ComFocus(Me, txt_Servico, "Código do Serviço.", 0)
    End Sub

    Private Sub txt_Servico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Servico.LostFocus
        SemFocus(Me, txt_Servico, 1)
    End Sub

    Private Sub txt_Servico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Servico.KeyDown
        Try
            ' The key in Cd_Campo_Pesq opens the service search, the same as the search button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Servico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Servico.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    ''' <summary>
    ''' Validates the typed service code and, if it is valid, fills in the item. An empty code shows
    ''' an error without cancelling, so focus can still leave the field. A numeric code is looked up
    ''' directly, and other text opens the service search.
    ''' </summary>
    Private Sub txt_Servico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Try

            If txt_Servico.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Código do Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Servico.Text = ""
                Exit Sub
            End If

            ' If the text still equals txt_DescCampo, no lookup runs and no error is set.
            If txt_Servico.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' The price-table labels are cleared first so that the pricing steps below start with
            ' no table chosen.
            lbl_Tabela_Preco.Text = ""
            lbl_Tabela_Preco_Nome.Text = ""

            If IsNumeric(txt_Servico.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviço."
                Application.DoEvents()

                Dim TbServico As New ADODB.Recordset
                Dim cmdServico As ADODB.Recordset
                Dim st_SqlServico As String
                cmdServico = TbServico
                cmdServico.ActiveConnection = CnBanco
                cmdServico.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' A null CD_FILIAL_MATERIAL makes the service available to every branch. Otherwise
                ' it holds one branch code or a list separated by semicolons; for example, "2;5"
                ' matches branch 5 through '%;5'.
                st_SqlServico = "SELECT" & _
                                "  CD_MATERIAL" & _
                                ", DS_MATERIAL AS DS_SERVICO" & _
                                ", DS_ABREVIATURA" & _
                                ", VL_VENDA" & _
                                ", DS_OBS" & _
                                ", X_CALCULA_METRO_CUBICO" & _
                                ", X_CALCULA_METRO_QUADRADO" & _
                                ", NR_ALTURA_MINIMA" & _
                                ", NR_LARGURA_MINIMA" & _
                                ", NR_METRO_QUADRADO_MINIMO" & _
                                " FROM DBO.SEL_MATERIAIS WHERE X_SERVICO = 1 AND CD_MATERIAL = " & CLng(Me.txt_Servico.Text) & " AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                ' The query keeps only active services (X_SERVICO = 1, X_ATIVO = 1) that match the
                ' branch filter above.
                Abrir_RecordSet(GetCurrentMethod().Name, Me.Name, 0, TbServico, st_SqlServico)
                st_SqlServico = String.Empty

                If cmdServico.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Serviços Autorizados Entidade."
                    Application.DoEvents()

                    ' The authorization check applies only to clients that have at least one
                    ' authorized service. A client with none may use any service, while a client
                    ' with a list may use only the services on it.
                    Dim Count_Servicos_Autorizados_Cliente As Long = Busca_Count("TBL_ENTIDADES_SERVICOS_AUTORIZADOS", "CD_ENTIDADE = " & CLng(frm_Pedidos.txt_Cliente.Text))

                    If Count_Servicos_Autorizados_Cliente > 0 Then
                        frm_Principal.st_Status.Text = "Aguarde... Verificando se Serviço esta Autorizado para Entidade."
                        Application.DoEvents()

                        If Busca_Count("TBL_ENTIDADES_SERVICOS_AUTORIZADOS", "CD_SERVICO = " & CLng(txt_Servico.Text) & " AND CD_ENTIDADE = " & CLng(frm_Pedidos.txt_Cliente.Text)) = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Serviço não Autorizado para Entidade Atual!" & vbNewLine & "Verifique os Serviços Autorizados do Cliente!", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                            TbServico.Close()
                            Exit Sub
                        End If

                    End If

                    ' VL_VENDA is only the starting price. Branch pricing, the header price table
                    ' and the payment-method index each change txt_VlUnitario below.
                    lbl_Servico.Text = TbServico.Fields("DS_SERVICO").Value
                    lbl_Unidade.Text = TbServico.Fields("DS_ABREVIATURA").Value
                    txt_VlUnitario.Text = TbServico.Fields("VL_VENDA").Value

                    If Not IsDBNull(TbServico.Fields("DS_OBS").Value) Then
                        If Trim(TbServico.Fields("DS_OBS").Value) <> "" Then
                            ' The service's notes are added to the existing notes with a space
                            ' between them, so choosing again adds the same notes again.
                            txt_OBS.Text = txt_OBS.Text & " " & TbServico.Fields("DS_OBS").Value
                        End If
                    End If

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)
                    If txt_CME.Enabled = False Then
                        Busca_Natureza()
                    End If
                    Get_Aliquota_Impostos()
                    ' On this path branch pricing runs first, and the header price table, when
                    ' frm_Pedidos holds a numeric one, then replaces the price and sets its number
                    ' in lbl_Tabela_Preco.
                    txt_VlUnitario.Text = Get_Tabela_Preco_Filial(txt_Servico.Text, txt_VlUnitario.Text, lbl_Tabela_Preco.Text, frm_Pedidos.txt_FrPagto.Text, frm_Pedidos.txt_DtEmissao.Text, "")
                    Get_Tabela_Preco()
                    If IsNumeric(frm_Pedidos.txt_Tabela_Preco.Text) = True Then
                        txt_VlUnitario.Text = Get_Tabela_Preco_Cabecalho_Lcto(txt_Servico.Text, txt_VlUnitario.Text, frm_Pedidos.txt_Tabela_Preco.Text, frm_Pedidos.txt_FrPagto.Text, frm_Pedidos.txt_DtEmissao.Text, frm_Pedidos.txt_Moeda.Text, frm_Pedidos.txt_Carteira.Text, frm_Pedidos.txt_Cliente.Text)
                        lbl_Tabela_Preco.Text = frm_Pedidos.txt_Tabela_Preco.Text
                    End If

                    If IsNumeric(frm_Pedidos.txt_Moeda.Text) = True Then
                        ' The currency field gets the newest quote above zero for the order's
                        ' currency, sorted by DT_COTACAO in descending order.
                        txt_VlUnitario_Moeda.Text = Busca_Campo_Tabela(GetCurrentMethod().Name, Me.Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & frm_Pedidos.txt_Moeda.Text, "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")
                    End If

                    Calcula_Venda_Indice_FrPagto(Me, txt_VlUnitario.Text, Pr_Indice_Forma_Pagamento, "0", "0", "0", "0")

                    X_Unidade_Inteira = Get_Unidade_Inteira(txt_Servico.Text)

                    ' The minimum width, height and square metres are stored in form-level fields,
                    ' where other code can read them.
                    Nr_Largura_Minima_Produto = TbServico.Fields("NR_LARGURA_MINIMA").Value
                    Nr_Altura_Minima_Produto = TbServico.Fields("NR_ALTURA_MINIMA").Value
                    Nr_Metro_Quadrado_Minimo_Produto = TbServico.Fields("NR_METRO_QUADRADO_MINIMO").Value

                    ' Cubic and square metre services both open frm_Calcular_Metros_Cubicos, and
                    ' the cubic flag is checked first when both are set.
                    If TbServico.Fields("X_CALCULA_METRO_CUBICO").Value = True Then
                        frm_Nome = Me.Name
                        Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                        Formata_Campos()
                    ElseIf TbServico.Fields("X_CALCULA_METRO_QUADRADO").Value = True Then
                        frm_Nome = Me.Name
                        Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                        Formata_Campos()
                    End If

                End If

                ' The recordset is closed on both the found and the not-found branches. The
                ' unauthorized branch closes it before its early exit.
                TbServico.Close()
                cmdServico = Nothing
                TbServico = Nothing

            Else

                If txt_Servico.Text <> "" Then
                    frm_Nome = Me.Name
                    ' The search starts from the non-numeric text. If the field is still not
                    ' numeric afterwards, no choice was made, so the item fields reset and the
                    ' price becomes "0,00".
                    Centra_Pesquisa(frm_PesqServicos, "frm_Servicos", False, False)
                    If Not IsNumeric(txt_Servico.Text) Then
                        txt_Servico.Text = ""
                        lbl_Servico.Text = ""
                        lbl_Unidade.Text = ""
                        txt_VlUnitario.Text = "0,00"
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Código do Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Else

                        ' This path prices the chosen service in a different order from the
                        ' numeric path: the header table is applied first and branch pricing last,
                        ' with lbl_Tabela_Preco passed as the table.
                        If txt_CME.Enabled = False Then
                            Busca_Natureza()
                        End If

                        Get_Aliquota_Impostos()
                        Get_Tabela_Preco()

                        If IsNumeric(frm_Pedidos.txt_Tabela_Preco.Text) = True Then
                            txt_VlUnitario.Text = Get_Tabela_Preco_Cabecalho_Lcto(txt_Servico.Text, txt_VlUnitario.Text, frm_Pedidos.txt_Tabela_Preco.Text, frm_Pedidos.txt_FrPagto.Text, frm_Pedidos.txt_DtEmissao.Text, frm_Pedidos.txt_Moeda.Text, frm_Pedidos.txt_Carteira.Text, frm_Pedidos.txt_Cliente.Text)
                            lbl_Tabela_Preco.Text = frm_Pedidos.txt_Tabela_Preco.Text
                        End If

                        If IsNumeric(frm_Pedidos.txt_Moeda.Text) = True Then
                            txt_VlUnitario_Moeda.Text = Busca_Campo_Tabela(GetCurrentMethod().Name, Me.Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & frm_Pedidos.txt_Moeda.Text, "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")
                        End If

                        txt_VlUnitario.Text = Get_Tabela_Preco_Filial(txt_Servico.Text, txt_VlUnitario.Text, lbl_Tabela_Preco.Text, frm_Pedidos.txt_FrPagto.Text, frm_Pedidos.txt_DtEmissao.Text, "")

                        Calcula_Venda_Indice_FrPagto(Me, txt_VlUnitario.Text, Pr_Indice_Forma_Pagamento, "0", "0", "0", "0")

                        X_Unidade_Inteira = Get_Unidade_Inteira(txt_Servico.Text)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)

                    End If

                Else
                    lbl_Servico.Text = ""
                    lbl_Unidade.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Código do Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' This runs when txt_Servico holds a number; a search left without a choice clears
            ' it, and then the ISS rate is left as it is. ed_Pedido must hold an integer here.
            If IsNumeric(txt_Servico.Text) Then
                ImpostoDoPedido.Empresa = Codigo_Empresa
                ImpostoDoPedido.Filial = Codigo_Filial
                ImpostoDoPedido.Pedido = Convert.ToInt32(ed_Pedido.Text)
                ImpostoDoPedido.Item = Convert.ToInt32(txt_Servico.Text)

                ' ObterValorISS uses the company, branch, order and item set just above, and its
                ' result is stored on ImpostoDoPedido before it is shown.
                ImpostoDoPedido.ISS = ImpostoDoPedido.ObterValorISS()

                txt_AliquotaISS.Text = ImpostoDoPedido.ISS
            End If

            ' Formata_Campos runs on every path that reaches the end, including the not-found and
            ' empty-search cases.
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the service search and reprices whatever code the search leaves in txt_Servico. The
    ''' nature of operation and the tax rates are refreshed only when txt_CME is disabled, unlike in
    ''' Validating, where the tax rates are always recalculated.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs)

        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqServicos, "frm_Servicos", False, False)
            lbl_Tabela_Preco.Text = ""
            lbl_Tabela_Preco_Nome.Text = ""
            Get_Tabela_Preco()
            txt_VlUnitario.Text = Get_Tabela_Preco_Filial(Me.txt_Servico.Text, txt_VlUnitario.Text, lbl_Tabela_Preco.Text, frm_Pedidos.txt_FrPagto.Text, frm_Pedidos.txt_DtEmissao.Text, "")
            Calcula_Venda_Indice_FrPagto(Me, txt_VlUnitario.Text, Pr_Indice_Forma_Pagamento, "0", "0", "0", "0")

            If txt_CME.Enabled = False Then
                Busca_Natureza()
                Get_Aliquota_Impostos()
            End If

            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Servico.Text)

            ' The dimension calculator opens only when the form's Tag is the string "True".
            If Me.Tag = "True" Then
                frm_Nome = Me.Name
                Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                Formata_Campos()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlUnitario_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlUnitario_Moeda.GotFocus
        ComFocus(Me, txt_VlUnitario_Moeda, "Valor Unitário em Moeda.", 0)
    End Sub

    Private Sub txt_VlUnitario_Moeda_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnitario_Moeda.KeyPress
        ' NumerosD receives the key code together with the active control's current text and
        ' returns the character to accept.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnitario_Moeda_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlUnitario_Moeda.LostFocus
        SemFocus(Me, txt_VlUnitario_Moeda, 1)
    End Sub

    ''' <summary>
    ''' Converts the currency price back into the local unit price. For example, "10,00" with
    ''' Vl_Ultima_Cotacao 5.2 gives 52 in txt_VlUnitario. Non-numeric text leaves the local price
    ''' unchanged and sets no error.
    ''' </summary>
    Private Sub txt_VlUnitario_Moeda_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnitario_Moeda.Validating
        Try
            If txt_VlUnitario_Moeda.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_VlUnitario_Moeda.Text) = True Then
                ' The multiplication depends on implicit string-to-number conversion, so the text
                ' is read using the current culture's decimal separator.
                txt_VlUnitario.Text = txt_VlUnitario_Moeda.Text * Vl_Ultima_Cotacao
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
