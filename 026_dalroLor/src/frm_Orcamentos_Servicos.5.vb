' Handles the service-item screen of a quote, working alongside the parent frm_Orcamentos, whose
' client, payment method, issue date, price table, currency and code it reads throughout. Load
' sets the tab order and builds the repository and tax services. Shown then loads permissions,
' settings, header and totals, reads the payment-method index into the form fields, and either
' locates existing data or starts a new item. Validating a service code runs a fixed chain:
' lookup, client authorization, price resolution, currency quote, ISS rate, payment index, minimum
' measures, optional area or volume calculator, and finally any special-condition discount, which
' is also added to the quote row in the database. Toolbar clicks are turned into the configured
' shortcut keys.
Imports ADODB
Imports System.Windows.Forms
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Faturamentos.Orcamentos
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Entities.DTO
Imports Mivorio.Empresarial.Entities.Parametros
Imports Mivorio.FormBase
Imports nMivorio.TabOrder
Imports Ninject

Partial Public Class frm_Orcamentos_Servicos
    Inherits Form

    ' Payment-method index and its calculation method, from Get_Indice_FrPagto.
    Private Pr_Indice_Forma_Pagamento As String = ""
    ''' <summary>
    ''' Both stay empty until Shown fills them, so any price calculation that passes
    ''' Pr_Indice_Forma_Pagamento, as Validating and btn_Produto_Click do, must run after Shown.
    ''' </summary>
    Private Nr_Metodo_Calculo_Indice_Forma_Pagamento As String = ""

    ' Minimum measures of the service read with the product; below them the item is charged at the minimum.
    Public Nr_Largura_Minima_Produto As String = "0"
    Public Nr_Altura_Minima_Produto As String = "0"
    Public Nr_Metro_Quadrado_Minimo_Produto As String = "0"
    ''' <summary>
    ''' Set to True when the chosen service had a special condition; the next service chosen without
    ''' one uses it to zero the discount fields, so the earlier discount does not stay on screen for
    ''' the new item.
    ''' </summary>
    Private _condicaoEspecialServicoAnterior As Boolean = False

    ''' <summary>
    ''' Runs after Load, when the form is first displayed; permissions, settings and the
    ''' connection-bound recordsets are prepared before any header, totals or item data are read.
    ''' </summary>
    Private Sub frm_Orcamentos_Servicos_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Try

            ' TbPermissoes is filled here and read again in FormClosing through its X_Alterar
            ' field.
            Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Procedures.Dicas_BarraMenu(Me, bar_Menu)

            Alinha_Header()

            Carrega_Imagens()
            Procedures.Carrega_Configuracoes_Formulario(Me)

            Carrega_Configuracoes_Filial()

            Procedures.Cria_TxtFoco(Me)

            ' Only the first row of the first returned table is used; with no table or no row,
            ' X_Bloquear_Janela_Orcamento keeps whatever value it already had.
            Dim dts_Gerais As New DataSet
            dts_Gerais = Get_Configuracoes_Usuario()
            If dts_Gerais.Tables.Count > 0 Then
                If dts_Gerais.Tables(0).Rows.Count > 0 Then
                    X_Bloquear_Janela_Orcamento = dts_Gerais.Tables(0).Rows(0).Item("X_BLOQUEAR_TELA_AUTORIZACAO_PENDENTE").ToString
                End If
            End If

            ' Both recordsets share the application connection and use client-side cursors, which
            ' give ADO a real RecordCount for the data they load.
            TbOrcamentoServicos.ActiveConnection = ConexaoBd.CnBanco
            TbOrcamentoServicos.CursorLocation = CursorLocationEnum.adUseClient

            TbOrcamento_Total.ActiveConnection = ConexaoBd.CnBanco
            TbOrcamento_Total.CursorLocation = CursorLocationEnum.adUseClient

            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()

            ' Uses the payment method typed on the parent quote form, so that form must already
            ' hold it when this one is shown.
            Get_Indice_FrPagto(Me, Pr_Indice_Forma_Pagamento, Nr_Metodo_Calculo_Indice_Forma_Pagamento, frm_Orcamentos.txt_FrPagto.Text)


            Me.WindowState = FormWindowState.Maximized


            ' For a launch that is finalized/invoiced or merged, the form opens on existing data
            ' through Localizar with Codigo_Pesquisado = 1; any other launch starts a blank item
            ' with Novo(0).
            If IsLancamentoFinalizadoFaturado() OrElse IsLancamentoMesclado() Then
                Codigo_Pesquisado = 1
                Localizar()
            Else
                Novo(0)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Creates the tab order and the services before Shown runs; each of the three services that
    ''' take a BancoContexto resolves its own from the Ninject kernel.
    ''' </summary>
    Private Sub frm_Orcamentos_Servicos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim Tb As New TabOrderManager(Me)

        Try

            Tb.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)

            _faturamentoConfiguracao = New FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _buscaOrcamentoServico = New BuscaOrcamentoServico(IoC.Kernel.Get(Of BancoContexto)())
            _reformaTributariaServico = New ReformaTributariaServico(RepositorioBaseEmpresarial.ObterInstancia, IoC.Kernel.Get(Of BancoContexto)())
            _classificacaoTributariaServico = New Mivorio.Empresarial.Negocios.Contabilidade.ClassificacaoTributariaServico(IoC.Kernel.Get(Of BancoContexto)())

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Users without X_Alterar permission close with no prompt and no ErrorProvider check; a
    ''' disabled btn_Editar is read as the form being in editing state.
    ''' </summary>
    Private Sub frm_Orcamentos_Servicos_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' The style adds vbAbortRetryIgnore (2) and vbOKCancel (1) to give 3, the
                    ' Yes/No/Cancel button set, and vbDefaultButton3 makes Cancel the default,
                    ' which matches the three cases handled below.
                    Select Case MsgBox(Text & " não salvo." & Chr(13) & "Salvar Registro?",
                                        vbQuestion + vbAbortRetryIgnore + vbDefaultButton3 + vbOKCancel,
                                        My.Application.Info.Title)

                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open and returns before the ErrorProvider
                            ' check.
                            e.Cancel = True

                            Exit Sub

                        Case MsgBoxResult.Yes
                            ' After saving, control still reaches the ErrorProvider check, so
                            ' errors left by Gravar keep the form open.
                            Call Gravar(0)

                        Case MsgBoxResult.No
                            ' Clearing the errors lets the check below pass; when the whole MDI
                            ' parent is closing, the form is disposed at once.
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' Reached on every path except Cancel, including when nothing was being edited;
                ' its result replaces e.Cancel.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Servico_GotFocus(sender As Object, e As EventArgs) Handles txt_Servico.GotFocus
        ComFocus(Me, txt_Servico, "Código do Serviço.", 0)
    End Sub

    Private Sub txt_Servico_LostFocus(sender As Object, e As EventArgs) Handles txt_Servico.LostFocus
        SemFocus(Me, txt_Servico, 1)
    End Sub

    Private Sub txt_Servico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Servico.KeyPress
        ' Each typed character is replaced by what Numeros returns for its character code, so this
        ' field only takes the characters Numeros lets through.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Servico_Validating(ByVal sender As Object, ByVal e As CancelEventArgs)

        Dim Tb_Pesquisa As Recordset
        Dim Cmd As String
        Dim CondicaoEspecial As Object

        Try

            ' When the text equals Txt_DescCampo nothing is queried and the current price and
            ' discount fields stay as they are.
            If txt_Servico.Text = Txt_DescCampo Then

                Exit Sub

            End If

            ' Cleared first because Get_Tabela_Preco_Filial below receives lbl_Tabela_Preco.Text,
            ' and a label left from the previous service would be passed on.
            lbl_Tabela_Preco.Text = ""
            lbl_Tabela_Preco_Nome.Text = ""


            If IsNumeric(txt_Servico.Text) = True Then

                Tb_Pesquisa = New Recordset
                With Tb_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Finds an active service with this code that is shared or assigned to the branch;
                ' CD_FILIAL_MATERIAL is a ';' list, and the four patterns match the branch alone,
                ' last, first or in the middle. With Codigo_Filial 3, "3", "1;3", "3;5" and
                ' "1;3;5" match, but "13;5" does not.
                Cmd = "SELECT CD_MATERIAL, " &
                             "DS_MATERIAL AS DS_SERVICO, " &
                             "DS_ABREVIATURA, " &
                             "VL_VENDA, " &
                             "X_CALCULA_METRO_QUADRADO, " &
                             "X_CALCULA_METRO_CUBICO, " &
                             "NR_LARGURA_MINIMA, NR_ALTURA_MINIMA, NR_METRO_QUADRADO_MINIMO" &
                      " FROM DBO.SEL_MATERIAIS" &
                       " WHERE X_SERVICO = 1" &
                         " AND CD_MATERIAL = " & CLng(txt_Servico.Text) &
                         " AND (X_ATIVO = 1)" &
                         " AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & CStr(Codigo_Filial).Replace("'", "''") & "'" &
                         " OR CD_FILIAL_MATERIAL LIKE '%;" & CStr(Codigo_Filial).Replace("'", "''") & "'" &
                         " OR CD_FILIAL_MATERIAL LIKE '" & CStr(Codigo_Filial).Replace("'", "''") & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & CStr(Codigo_Filial).Replace("'", "''") & ";%')"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb_Pesquisa, Cmd)
                Cmd = ""

                ' No match keeps focus on the field by cancelling the validation and shows the
                ' error beside it.
                If Tb_Pesquisa.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Nenhum Serviço com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The restriction applies only to clients with at least one authorized-service
                    ' row. A client with none may take any service; a client with rows for 10 and
                    ' 12 is refused service 11.
                    If Busca_Count("TBL_ENTIDADES_SERVICOS_AUTORIZADOS", "CD_ENTIDADE = " & CLng(frm_Orcamentos.txt_Cliente.Text)) > 0 AndAlso
                       Busca_Count("TBL_ENTIDADES_SERVICOS_AUTORIZADOS", "CD_SERVICO = " & CLng(txt_Servico.Text) & " AND " &
                                                                         "CD_ENTIDADE = " & CLng(frm_Orcamentos.txt_Cliente.Text)) <= 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Serviço não Autorizado para Entidade Atual!" & vbCrLf &
                                                                                     "Verifique os Serviços Autorizados do Cliente!", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                        Exit Sub

                    End If

                    lbl_Servico.Text = Tb_Pesquisa.Fields("DS_SERVICO").Value
                    lbl_Unidade.Text = Tb_Pesquisa.Fields("DS_ABREVIATURA").Value
                    ' Starts from the catalogue price; each later step receives the price so far
                    ' and returns the price to use.
                    txt_VlUnitario.Text = Tb_Pesquisa.Fields("VL_VENDA").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)

                    ' Branch price table first, then, when the quote header has a numeric price
                    ' table, that table's price replaces it and its code is shown in
                    ' lbl_Tabela_Preco.
                    txt_VlUnitario.Text = Get_Tabela_Preco_Filial(txt_Servico.Text,
                                                                  txt_VlUnitario.Text,
                                                                  lbl_Tabela_Preco.Text,
                                                                  frm_Orcamentos.txt_FrPagto.Text,
                                                                  frm_Orcamentos.txt_DtEmissao.Text,
                                                                  "")

                    Get_Tabela_Preco()

                    If IsNumeric(frm_Orcamentos.txt_Tabela_Preco.Text) Then
                        txt_VlUnitario.Text = Get_Tabela_Preco_Cabecalho_Lcto(txt_Servico.Text,
                                                                              txt_VlUnitario.Text,
                                                                              frm_Orcamentos.txt_Tabela_Preco.Text,
                                                                              frm_Orcamentos.txt_FrPagto.Text,
                                                                              frm_Orcamentos.txt_DtEmissao.Text,
                                                                              frm_Orcamentos.txt_Moeda.Text,
                                                                              frm_Orcamentos.txt_Carteira.Text,
                                                                              frm_Orcamentos.txt_Cliente.Text)

                        lbl_Tabela_Preco.Text = frm_Orcamentos.txt_Tabela_Preco.Text
                    End If

                    ' Takes the latest quote by DT_COTACAO whose value is above zero for the
                    ' quote's currency.
                    If IsNumeric(frm_Orcamentos.txt_Moeda.Text) Then
                        txt_VlUnitario_Moeda.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                                       Me.Name,
                                                                       "VL_COTACAO",
                                                                       "TBL_FINANCEIRO_MOEDAS_COTACAO",
                                                                       "VL_COTACAO > 0 AND CD_MOEDA = " & CLng(frm_Orcamentos.txt_Moeda.Text),
                                                                       "TOP 1 VL_COTACAO",
                                                                       " ORDER BY DT_COTACAO DESC ")
                    End If

                    Get_Aliquota_ISS(txt_AliquotaISS, txt_Servico.Text, frm_Orcamentos.txt_Cliente.Text, "")

                    ' Applies the payment-method index read in Shown to the unit price just
                    ' resolved.
                    Call Calcula_Venda_Indice_FrPagto(Me, txt_VlUnitario.Text, Pr_Indice_Forma_Pagamento, "0", "0", "0", "0")

                    ' Kept in the public fields so they are set before the calculator form below
                    ' opens.
                    Nr_Largura_Minima_Produto = Tb_Pesquisa.Fields("NR_LARGURA_MINIMA").Value
                    Nr_Altura_Minima_Produto = Tb_Pesquisa.Fields("NR_ALTURA_MINIMA").Value
                    Nr_Metro_Quadrado_Minimo_Produto = Tb_Pesquisa.Fields("NR_METRO_QUADRADO_MINIMO").Value

                    ' Cubic is tested first, so a service flagged for both uses that branch; both
                    ' branches open the same calculator with frm_Nome set to this form's name just
                    ' before.
                    If Tb_Pesquisa.Fields("X_CALCULA_METRO_CUBICO").Value = True Then

                        frm_Nome = Me.Name
                        Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)

                        Call Formata_Campos()

                    ElseIf Tb_Pesquisa.Fields("X_CALCULA_METRO_QUADRADO").Value = True Then

                        frm_Nome = Me.Name
                        Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)

                        Call Formata_Campos()

                    End If

                    Call Formata_Campos()

                End If
                ' Set to Nothing after closing so the Finally block does not touch it again.
                Tb_Pesquisa.Close()
                Tb_Pesquisa = Nothing
                ' Looks up a special condition by client, payment method and service, all
                ' converted with Convert.ToInt32 from the text fields.
                CondicaoEspecial = BuscarCondicaoEspecial(Convert.ToInt32(frm_Orcamentos.txt_Cliente.Text),
                                                                                    Convert.ToInt32(frm_Orcamentos.txt_FrPagto.Text),
                                                                                    Convert.ToInt32(txt_Servico.Text))
                If CondicaoEspecial IsNot Nothing Then
                    ' The condition always sets the discount percent and overrides the unit price
                    ' only when its VL_VENDA is above zero.
                    txt_PrDesconto.Text = CondicaoEspecial.PR_DESCONTO


                    If CondicaoEspecial.VL_VENDA > 0 Then
                        txt_VlUnitario.Text = CondicaoEspecial.VL_VENDA

                    End If
                    ' Discount value is unit price × quantity × percent / 100; for example 50,00 ×
                    ' 2 × 10 / 100 gives 10,00.
                    txt_VlDesconto.Text = CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text) * CDbl(CondicaoEspecial.PR_DESCONTO) / 100

                    ' The amount is written in the pt-BR form, so '.' separators are removed and
                    ' ',' becomes '.', turning "1.234,56" into 1234.56 for SQL. Each validation
                    ' that finds a condition adds its amount to VL_DESCONTO_SERVICOS again.
                    RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(String.Format("UPDATE TBL_ORCAMENTOS SET VL_DESCONTO_SERVICOS = VL_DESCONTO_SERVICOS + {0} WHERE CD_ORCAMENTO = {1}", txt_VlDesconto.Text.Replace(".", "").Replace(",", "."), Convert.ToInt32(frm_Orcamentos.txt_Codigo.Text)))

                    ' Runs after the UPDATE so the value recorded for the quote row, found by
                    ' lbl_Cod, covers the new discount total.
                    GravarMD5(String.Format("CD_ORCAMENTO = {0}", frm_Orcamentos.lbl_Cod.Text), "TBL_ORCAMENTOS", "")

                    _condicaoEspecialServicoAnterior = True
                ElseIf _condicaoEspecialServicoAnterior Then
                    _condicaoEspecialServicoAnterior = False
                    txt_PrDesconto.Text = 0
                    txt_VlDesconto.Text = 0
                End If
                Formata_Campos()

            Else

                ' Non-numeric input clears the item and shows the error, but e.Cancel is not set
                ' here, so focus may still leave the field.
                lbl_Servico.Text = ""
                lbl_Unidade.Text = ""
                txt_VlUnitario.Text = "0,00"


                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        Finally
            ' Closes the recordset when an exception left it open between Abrir_RecordSet and the
            ' Close above.
            If Tb_Pesquisa IsNot Nothing AndAlso Tb_Pesquisa.State = ADODB.ObjectStateEnum.adStateOpen Then Tb_Pesquisa.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Fills the item after the service search form returns. Here Get_Tabela_Preco runs before the
    ''' branch price step, and no header price table step is applied.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs)
        Try

            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqServicos, "frm_Servicos", False, False)

            lbl_Tabela_Preco.Text = ""
            lbl_Tabela_Preco_Nome.Text = ""

            Get_Tabela_Preco()

            txt_VlUnitario.Text = Get_Tabela_Preco_Filial(txt_Servico.Text,
                                                          txt_VlUnitario.Text,
                                                          lbl_Tabela_Preco.Text,
                                                          frm_Orcamentos.txt_FrPagto.Text,
                                                          frm_Orcamentos.txt_DtEmissao.Text,
                                                          "")

            Get_Aliquota_ISS(txt_AliquotaISS, txt_Servico.Text, frm_Orcamentos.txt_Cliente.Text, "")
            Call Calcula_Venda_Indice_FrPagto(Me, txt_VlUnitario.Text, Pr_Indice_Forma_Pagamento, "0", "0", "0", "0")

            If IsNumeric(frm_Orcamentos.txt_Moeda.Text) Then
                txt_VlUnitario_Moeda.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                               Me.Name,
                                                               "VL_COTACAO",
                                                               "TBL_FINANCEIRO_MOEDAS_COTACAO",
                                                               "VL_COTACAO > 0 AND CD_MOEDA = " & CLng(frm_Orcamentos.txt_Moeda.Text),
                                                               "TOP 1 VL_COTACAO",
                                                               " ORDER BY DT_COTACAO DESC ")
            End If


            ' The calculator opens only when the form's Tag is the string "True".
            If Me.Tag = "True" Then

                frm_Nome = Me.Name

                Call Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)

                Call Formata_Campos()

            End If
            ' Same special-condition handling as in txt_Servico_Validating, including adding the
            ' discount amount to the quote row on every pick that has a condition.
            Dim CondicaoEspecial As Object = BuscarCondicaoEspecial(Convert.ToInt32(frm_Orcamentos.txt_Cliente.Text),
                                                                        Convert.ToInt32(frm_Orcamentos.txt_FrPagto.Text),
                                                                        Convert.ToInt32(txt_Servico.Text))

            If CondicaoEspecial IsNot Nothing Then
                txt_PrDesconto.Text = CondicaoEspecial.PR_DESCONTO

                If CondicaoEspecial.VL_VENDA > 0 Then
                    txt_VlUnitario.Text = CondicaoEspecial.VL_VENDA

                End If
                txt_VlDesconto.Text = CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text) * CDbl(CondicaoEspecial.PR_DESCONTO) / 100
                RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(String.Format("UPDATE TBL_ORCAMENTOS SET VL_DESCONTO_SERVICOS = VL_DESCONTO_SERVICOS + {0} WHERE CD_ORCAMENTO = {1}", txt_VlDesconto.Text.Replace(".", "").Replace(",", "."), Convert.ToInt32(frm_Orcamentos.txt_Codigo.Text)))

                Call GravarMD5(String.Format("CD_ORCAMENTO = {0}", frm_Orcamentos.lbl_Cod.Text), "TBL_ORCAMENTOS", "")

                _condicaoEspecialServicoAnterior = True
            ElseIf _condicaoEspecialServicoAnterior Then
                _condicaoEspecialServicoAnterior = False
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
            End If
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button sends its configured key in braces through SendKeys, so a click takes
    ''' the same path as pressing that key.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            ' Uses Cd_InfoTab, the key code set for the information action.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

End Class
