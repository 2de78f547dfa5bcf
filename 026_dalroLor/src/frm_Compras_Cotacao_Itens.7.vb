' Handles the item screen of a purchase quotation: it reads the quotation's supplier, branch, code
' and status from frm_Compras_Cotacao and fills this form's product, price and tax fields from the
' database. Load creates the purchase configuration service. Shown, which WinForms raises after
' Load, then sets tab order, permissions, grid headers, recordset connections and PIS/COFINS rates
' before preparing a new item and loading the header and totals. Validating the product code loads
' the material, its last purchases and an ICMS rate chosen by comparing the branch and supplier
' states. Closing offers to save pending edits, and FormClosed closes the shared recordsets.
Imports nMivorio.TabOrder
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Compras

Partial Public Class frm_Compras_Cotacao_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renumbers the items of the current quotation as 1, 2, 3… in their existing CD_ITEM order.
    ''' For example, items 2, 3 and 5 become 1, 2 and 3. Each UPDATE targets the row by the code
    ''' read into the client-side recordset, so the new number is written over that row's original
    ''' code.
    ''' </summary>
    Private Sub Atualiza_Item()
        Dim Numero As Integer
        Dim strSql As String
        Dim rst As ADODB.Recordset
        Dim Cotacao As Long

        Try

            ' CLng throws on a blank or non-numeric quotation field, and the catch below reports
            ' it.
            Cotacao = CLng(ed_Cotacao.Text)

            rst = New ADODB.Recordset

            With rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            strSql = "SELECT * FROM DBO.TBL_COMPRAS_COTACAO_ITENS " & _
                     "WHERE (CD_COTACAO = " + CStr(Cotacao) + ") ORDER BY CD_ITEM"

            'Parametros: Nome do formulário, Load=0 Command=1, RecordSet, comando SQL, enviar mensagem =false
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst, strSql)

            strSql = String.Empty

            ' With no items the loop is skipped and nothing is updated.
            If rst.RecordCount > 0 Then
                Numero = 1

                rst.MoveFirst()

                Do While rst.EOF = False

                    ' Each statement runs on the connection at once, one row at a time, and not
                    ' through the recordset, so the recordset's own values stay the original codes
                    ' while the loop walks them.
                    Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_COTACAO_ITENS SET" & _
                                                   " CD_ITEM = " + CStr(Numero) + "" & _
                                                   " WHERE (CD_COTACAO = " + CStr(Cotacao) + ")" & _
                                                   " AND (CD_ITEM = " & rst.Fields("CD_ITEM").Value & ")")

                    Numero = Numero + 1
                    rst.MoveNext()
                Loop
            End If

            rst.Close()

            'Libera os Objetos
            rst = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alinha_Header()
        Try
            ' Column indexes follow the designer's column order, so reordering the grid columns
            ' changes which header gets which alignment.
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_UltimaCompra.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_UltimaCompra.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_UltimaCompra.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_UltimaCompra.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Turning off auto-generation keeps a later data binding from adding columns beyond
            ' the ones aligned here.
            dgv_UltimaCompra.AutoGenerateColumns = False
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the shared Pr_Pis and Pr_Cofins rates from TBL_IMPOSTOS according to the company's tax
    ''' regime code, read from TBL_EMPRESAS.
    ''' </summary>
    Private Sub Get_Aliquota_Impostos()
        Dim TipoEmpresa As String
        Dim rstImpostos As ADODB.Recordset
        Dim strSql As String

        Try

            st_Status.Text = "Aguarde... Buscando Tipo Tributação Empresa"
            ' DoEvents lets the status label repaint before the database lookups block the UI
            ' thread.
            System.Windows.Forms.Application.DoEvents()

            TipoEmpresa = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_TRIBUTACAO", "TBL_EMPRESAS", "CD_EMPRESA = " + CStr(Codigo_Empresa), "", "")

            st_Status.Text = "Aguarde... Buscando Aliquotas Pis/Cofins"
            System.Windows.Forms.Application.DoEvents()

            rstImpostos = New ADODB.Recordset

            With rstImpostos
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            strSql = "SELECT PR_PIS_LUCRO_REAL, PR_COFINS_LUCRO_REAL, PR_PIS_PRESUMIDO, PR_COFINS_PRESUMIDO FROM DBO.TBL_IMPOSTOS " & _
                     "WHERE (CD_EMPRESA = " + CStr(Codigo_Empresa) + ")"

            'Parametros: Nome do formulário, Load=0 Command=1, RecordSet, comando SQL, enviar mensagem =false
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rstImpostos, strSql)
            strSql = String.Empty

            If rstImpostos.RecordCount > 0 Then
                ' TipoEmpresa is text compared with a number through implicit conversion. Code 1
                ' picks the Lucro Real columns, code 2 the Presumido ones, and any other code
                ' gives zero rates.
                If TipoEmpresa = 1 Then '--> Lucro Real
                    Pr_Pis = rstImpostos.Fields("PR_PIS_LUCRO_REAL").Value
                    Pr_Cofins = rstImpostos.Fields("PR_COFINS_LUCRO_REAL").Value
                ElseIf TipoEmpresa = 2 Then '--> Lucro Presumido
                    Pr_Pis = rstImpostos.Fields("PR_PIS_PRESUMIDO").Value
                    Pr_Cofins = rstImpostos.Fields("PR_COFINS_PRESUMIDO").Value
                Else
                    Pr_Pis = 0
                    Pr_Cofins = 0
                End If
            Else
                ' A company without a TBL_IMPOSTOS row also gets zero rates, so later calculations
                ' never see values left from another company.
                Pr_Pis = 0
                Pr_Cofins = 0
            End If

            rstImpostos.Close()

            'Libera os Objetos
            rstImpostos = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the ICMS rate for the current product in txt_AliquotaICMS. The choice depends on
    ''' whether the branch and the supplier share a state and whether the supplier is registered or
    ''' exempt.
    ''' </summary>
    Private Sub Get_Aliquota_ICMS()
        Dim Inscricao_Origem As Long
        Dim Entidade_Estado As String
        Dim Ocorrencia_UF As Boolean

        Try

            ' Without a numeric product code no lookup is attempted and the field keeps its
            ' current value.
            If Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If

            'Variavel para verificar se é INSCRITO OU ISENTO
            Inscricao_Origem = 0

            st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
            System.Windows.Forms.Application.DoEvents()

            Entidade_Estado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " + CStr(CLng(frm_Compras_Cotacao.txt_Fornecedor.Text)), "", "")

            ' Only the literal NR_IE value "ISENTO" counts as exempt. Any other registration
            ' value, including an empty one, is treated as registered.
            If Entidade_Estado = "ISENTO" Then
                Inscricao_Origem = 0
            Else
                Inscricao_Origem = 1
            End If

            Ocorrencia_UF = Verifica_UF_Filial_Entidade(frm_Compras_Cotacao.txt_Filial.Text, frm_Compras_Cotacao.txt_Fornecedor.Text)

            ' Same state: the material's own in-state rate is tried first.
            If Ocorrencia_UF = True Then 'Verifica se a UF da Filial = UF da Entidade

                st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Material."
                System.Windows.Forms.Application.DoEvents()

                txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " + txt_Produto.Text, "", "")

                ' A zero or negative material rate falls back to a rate from the quotation views.
                ' CDbl throws if the lookup returned text that is not a number, and the catch
                ' reports it.
                If CDbl(txt_AliquotaICMS.Text) <= 0 Then

                    ' The check is repeated with the same branch and supplier, so with unchanged
                    ' data it gives True again and the branch in-state rate is used.
                    Ocorrencia_UF = Verifica_UF_Filial_Entidade(frm_Compras_Cotacao.txt_Filial.Text, frm_Compras_Cotacao.txt_Fornecedor.Text)

                    If Ocorrencia_UF = True Then 'Verifica se a UF da Filial = UF da Entidade

                        st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        System.Windows.Forms.Application.DoEvents()

                        txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_COMPRAS_COTACAO", "CD_COTACAO = " + frm_Compras_Cotacao.lbl_Cod.Text, "", "")

                    Else

                        st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        System.Windows.Forms.Application.DoEvents()

                        ' A registered supplier gets the out-of-state rate of the supplier's
                        ' state, while an exempt one gets that state's in-state rate.
                        If Inscricao_Origem = 1 Then '--> Inscrito
                            txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_FORNECEDOR_COMPRAS_COTACAO", "CD_COTACAO = " + frm_Compras_Cotacao.lbl_Cod.Text, "", "")
                        Else '--> Isento
                            txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FORNECEDOR_COMPRAS_COTACAO", "CD_COTACAO = " + frm_Compras_Cotacao.lbl_Cod.Text, "", "")
                        End If

                    End If

                End If

            Else

                ' Different states: the material rate is not read here. The view lookups below run
                ' only when the field already holds zero or less. For example, with a registered
                ' supplier and the field at 0, the rate becomes AL_ICMS_FORA from the supplier
                ' view.
                If CDbl(txt_AliquotaICMS.Text) <= 0 Then

                    Ocorrencia_UF = Verifica_UF_Filial_Entidade(frm_Compras_Cotacao.txt_Filial.Text, frm_Compras_Cotacao.txt_Fornecedor.Text)

                    If Ocorrencia_UF = True Then 'Verifica se a UF da Filial = UF da Entidade

                        st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        System.Windows.Forms.Application.DoEvents()

                        txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_COMPRAS_COTACAO", "CD_COTACAO = " + frm_Compras_Cotacao.lbl_Cod.Text, "", "")

                    Else

                        st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        System.Windows.Forms.Application.DoEvents()

                        If Inscricao_Origem = 1 Then '--> Inscrito
                            txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_FORNECEDOR_COMPRAS_COTACAO", "CD_COTACAO = " + frm_Compras_Cotacao.lbl_Cod.Text, "", "")
                        Else '--> Isento
                            txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FORNECEDOR_COMPRAS_COTACAO", "CD_COTACAO = " + frm_Compras_Cotacao.lbl_Cod.Text, "", "")
                        End If

                    End If

                End If

            End If

            ' Formata_Campos runs after every path so the rate is shown in the form's display
            ' format.
            Call Formata_Campos()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Releases the three form-level recordsets when the form closes, then hands the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Compras_Cotacao_Itens_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            'Libera todos os RecordSets
            If TbCotacaoItens.State = 1 Then  'adStateOpen Then
                TbCotacaoItens.Close()
            End If
            TbCotacaoItens = Nothing

            'Libera todos os RecordSets
            If TbCotacao_Total.State = 1 Then  'adStateOpen Then
                TbCotacao_Total.Close()
            End If
            TbCotacao_Total = Nothing

            'Libera todos os RecordSets
            If TbPermissoes.State = 1 Then  'adStateOpen Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Compras_Cotacao_Itens_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            ' Each shortcut fires only without Shift, so Shift combinations with the same keys are
            ' left to other handlers. Handled stays False so the key still reaches the focused
            ' control.
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                ' Novo(0) resets for a new item before focus goes to the product code. The Enabled
                ' check avoids focusing a disabled box.
                Call Novo(0)
                If txt_Produto.Enabled = True Then
                    txt_Produto.Focus()
                End If
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Here focus moves to the product box before Cancelar runs, which is the reverse
                ' of the order used for Novo.
                If txt_Produto.Enabled = True Then
                    txt_Produto.Focus()
                End If
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_COMPRAS_COTACAO_ITENS", "SEL_COMPRAS_COTACAO_ITENS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Call Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Compras_Cotacao_Itens_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try

            'VERIFICAR SE O ENTER PULA LINHA NO GRID
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Startup sequence. Connections, tax rates and configuration are prepared first, then Novo,
    ''' header and totals run, and finally an existing record may be located.
    ''' </summary>
    Private Sub frm_Compras_Cotacao_Itens_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim scheme As TabOrderManager.TabScheme
        Dim orderManager As TabOrderManager = New TabOrderManager(Me) 'Instancia objeto tabOrderManager
        Try

            scheme = TabOrderManager.TabScheme.AcrossFirst 'Define Coluna x Linha
            ' AcrossFirst orders tabbing across a row of controls before moving down.
            orderManager.SetTabOrder(scheme)

            'Carrega permissões do Usuário
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu) 'Dicas de teclas de atalho

            Call Alinha_Header()

            Call Carrega_Imagens()

            ' Branch settings load after the form settings so that anything they set is in place
            ' before the data steps that follow.
            Carrega_Configuracoes_Formulario(Me)

            Carrega_Configuracoes_Filial()

            'Controle de Foco
            Call Cria_TxtFoco(Me)

            'Indica ao Recordset qual será a conexão que ele utilizará.
            With TbCotacaoItens
                ' Both recordsets get the shared connection and a client cursor here, before Novo,
                ' Carrega_Dados_Cabecalho and Carrega_Totais_Itens run.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            'Indica ao Recordset qual será a conexão que ele utilizará.
            With TbCotacao_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim ds As DataSet
            ds = New Data.DataSet
            ds = Get_Configuracoes_Padrao_Sistema()

            ' The linked-identification search setting is replaced only when a first row exists
            ' and its value is non-empty. Otherwise the variable keeps its previous value.
            If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 AndAlso ds.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString <> "" Then
                X_Pesquisa_Cod_Identificacao_Vinculado = ds.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
            End If

            'SOMENTA A TIPO DE TRIBITAÇÃO DA EMPRESA
            Call Get_Aliquota_Impostos()

            'Chama procedimentos para Novo Registro
            Call Novo(0)

            'Atualizar Dados do Cabeçalho do Pedido de Compra
            Call Carrega_Dados_Cabecalho()

            'Atualizar Dados Gerais dos Itens.
            Call Carrega_Totais_Itens()

            'Maximiza Formulário
            Me.WindowState = FormWindowState.Maximized

            ' Opened from a registration screen with a code: that record is located. Otherwise,
            ' when the parent quotation status is 2, Codigo_Pesquisado is forced to 1 and located.
            ' In any other case the form stays on the new empty item.
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Localizar()
            ElseIf frm_Compras_Cotacao.ed_Status.Text = 2 Then 'VERIFICA SE ESTA CANCELADO, DESABILITA BOTÃO DE GRAVAR.
                Codigo_Pesquisado = 1
                Localizar()
            Else
                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Load is raised before Shown, so the service built here is available to the product
    ''' validation and to anything Shown triggers.
    ''' </summary>
    Private Sub frm_Compras_Cotacao_Itens_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The database context comes from the Ninject kernel, and the service is bound to the
            ' current user, branch and company.
            _contextoIoc = IoC.Kernel.[Get](Of BancoContexto)()
            _compraConfiguracaoServico = New CompraConfiguracaoServico(_contextoIoc, Codigo_Usuario, Codigo_Filial, Codigo_Empresa)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Users with edit permission are asked about unsaved work. Without that permission the form
    ''' closes without prompting.
    ''' </summary>
    Private Sub frm_Compras_Cotacao_Itens_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                ' A disabled Edit button is read as the record being in edit mode with changes not
                ' yet saved.
                If btn_Editar.Enabled = False Then
                    ' DefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open.
                    Select Case MsgBox(Me.Text + " não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel    ' Botão Cancelar clicado
                            e.Cancel = True ' Define que o fechamento do Formulario deverá ser cancelado.
                            Exit Sub

                        Case MsgBoxResult.Yes    ' Botão Sim clicado
                            Call Gravar(0)

                        Case MsgBoxResult.No
                            ' Botão não clicado 
                            frm_Principal.ErrorProvider.Clear()

                            'Se o formulário deve ser descarregado, carregado novamente, então teremos que limpar o ErrorProvider
                            If (e.CloseReason = CloseReason.MdiFormClosing) Then
                                ' When the MDI parent is closing, the form is disposed at once
                                ' after declining to save.
                                MyBase.Dispose()
                            End If

                    End Select
                End If

                ' After Yes or No, closing is still blocked if Verifica_ErrorProvider reports a
                ' problem, for example a validation error left by Gravar.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Produto.GotFocus
        'Tratameto do Foco.
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Produto.LostFocus
        'Tratameto do Foco.
        Call SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Letras filters or converts each typed character before the box accepts it.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    ''' <summary>
    ''' Resolves the typed product into a material row and fills the item fields. It then loads last
    ''' purchases, the ICMS rate, the unit flag and the stock label.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, e As CancelEventArgs) Handles txt_Produto.Validating
        Dim tb_Produto As ADODB.Recordset
        Dim strMaterial As String

        Try

            ' An empty code shows the error but does not set e.Cancel, so focus can still leave
            ' the box.
            If txt_Produto.Text.Trim.Equals("") Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub
            End If

            ' When the box holds the txt_DescCampo text, the product lookup is skipped, though the
            ' stock label below is skipped too.
            If txt_Produto.Text = txt_DescCampo Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
            System.Windows.Forms.Application.DoEvents()

            ' Only active materials are listed. A null or empty CD_FILIAL_MATERIAL makes a
            ' material valid for every branch. Otherwise the list has its spaces removed and is
            ' wrapped in semicolons. For example, "3; 17" becomes ";3;17;", which matches branch
            ' 17 but not branch 7.
            strMaterial = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, AL_IPI, AL_ICMS_DENTRO_UF, NR_MARGEM_SITUACAO_TRIBUTARIA, NR_PERCENTUAL_RED_ICMS, VL_CUSTO_REPOSICAO " +
                String.Format("FROM DBO.SEL_MATERIAIS WHERE (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;{0};%')", Codigo_Filial)

            Try
                ' The inner Try catches only the not-found case. Any other error goes to the outer
                ' catch.
                tb_Produto = ObterProduto(strMaterial, txt_Produto.Text, True, False)
            Catch ex As ProdutoNaoRetornadoException
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, ex.Message, ErrorIconAlignment.MiddleLeft)
                ' Cancelling validation keeps focus on the box. Non-numeric text is cleared, and a
                ' numeric code is left for correction.
                e.Cancel = True
                If Not IsNumeric(txt_Produto.Text) Then
                    txt_Produto.Text = ""
                End If
            End Try

            ' tb_Produto stays Nothing when the lookup threw, so the fields are filled only for a
            ' found product.
            If Not IsNothing(tb_Produto) Then
                With tb_Produto
                    txt_Produto.Text = .Fields("CD_MATERIAL").Value
                    lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                    lbl_Unidade.Text = .Fields("DS_ABREVIATURA").Value
                    txt_Produto.Text = .Fields("CD_MATERIAL").Value
                    ' The configuration can force the unit price to 0 instead of the material's
                    ' replacement cost.
                    txt_VlUnitario.Text = IIf(_compraConfiguracaoServico.BuscarConfiguracaoCompras.ValorUnitarioZerado, 0, .Fields("VL_CUSTO_REPOSICAO").Value)
                    txt_AliquotaIPI.Text = .Fields("AL_IPI").Value
                    txt_PrReducao.Text = .Fields("NR_PERCENTUAL_RED_ICMS").Value
                    txt_PrMargem_ST.Text = .Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                    ' The code is written back to the box before these calls because
                    ' Get_Aliquota_ICMS and the other lookups read txt_Produto.Text.
                    Call Carrega_Grid_Ultima_Compra(txt_Produto.Text)
                    Call Get_Aliquota_ICMS()

                    X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

                    ' Formatting runs last, after the ICMS lookup has changed the rate field.
                    Call Formata_Campos()

                    .Close()

                    tb_Produto = Nothing
                End With
            End If

            ' The stock label is refreshed even when the product was not found, using whatever
            ' text is left in the box.
            CarregarLabelEstoqueItem(txt_Produto.Text)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
