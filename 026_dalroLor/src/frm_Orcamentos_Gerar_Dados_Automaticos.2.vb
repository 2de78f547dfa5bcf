' Drives a window that lists the documents to be generated automatically from a budget, and
' collects the settings that this generation needs. On Load it prepares the grid and reads the
' stock-validation flag. On Shown it takes over the calling budget form's controls, fills the grid
' with four pending steps, and loads tax, budget, billing, user and branch settings into shared
' variables. The generate button makes sure a digital certificate is known before it calls
' Gerar_Solicitacao. Every handler passes exceptions to Trata_Erros with the current method name
' instead of letting them escape.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Orcamentos_Gerar_Dados_Automaticos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set in the Shown handler to the calling form's own code control. It stays Nothing unless the
    ''' caller is frm_Orcamentos_Balcao. Get_Dados_Orcamentos converts its Text with CLng to build
    ''' the CD_ORCAMENTO filter.
    ''' </summary>
    Private lbl_Cod As Control

    Private Sub Carrega_Imagens()
        Try
            ' The menu images come from the main form's shared ImageList, so the indexes below
            ' must match that list's order.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Formata_Campos()
        Try
            ' DoEvents repaints the status bar so the waiting text shows before it is replaced
            ' with the ready text.
            st_Pesquisa.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Alinha_Header()
        Try
            ' The header of the visualize-failure button column is centred by name, so renaming
            ' that grid column breaks this line and the error goes to Trata_Erros.
            dgv_Pesquisa.Columns("BTN_VISUALIZAR_FALHA_VALIDACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' This must run before Carregar_Grid binds Lista_Dados. Load runs before Shown, so
            ' that holds. Without it, the grid would add a column for every property of
            ' Dados_Automaticos.
            dgv_Pesquisa.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Orcamentos_Gerar_Dados_Automaticos_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Clears the caller markers so that the next opening of this form does not take over
            ' the previous caller's controls.
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Orcamentos_Gerar_Dados_Automaticos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Closes only when the exit key is pressed without Shift, because CInt(False) is 0.
            If e.KeyCode = Cd_Sair And CInt(e.Shift) = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Orcamentos_Gerar_Dados_Automaticos_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter (13) moves focus to the next control through Enter_Tab, and Escape (27) closes
            ' the form. Every other character is left to normal processing.
            Select Case Asc(e.KeyChar)
                Case 13
                    Call Enter_Tab(Me, e)
                    Exit Select
                Case 27
                    Me.Close()
                    Exit Select
                Case Else
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Orcamentos_Gerar_Dados_Automaticos_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Call Alinha_Header()
            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Configuracoes_Formulario(Me)
            Dim Ds_XML As New DataSet
            ' A missing table or an empty first table leaves X_Valida_Estoque with whatever value
            ' it already had.
            Ds_XML = Get_Configuracoes_Compras()
            If Ds_XML.Tables.Count > 0 Then
                If Ds_XML.Tables(0).Rows.Count > 0 Then
                    X_Valida_Estoque = Ds_XML.Tables(0).Rows(0)("X_VALIDA_ESTOQUE_SOLICITACAO").ToString()
                End If
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Orcamentos_Gerar_Dados_Automaticos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' frm_Nome is set by the form that opened this one. Copying it here lets the Select
            ' Case below pick whose controls to use.
            frm_Chamou = frm_Nome
            Dim Ds_XML As DataSet
            Select Case True
                Case frm_Chamou = "frm_Orcamentos_Balcao"
                    ' These assignments make this form's control variables point at the budget
                    ' form's own controls. Reading or writing them therefore acts directly on that
                    ' open budget.
                    lbl_Cod = frm_Orcamentos_Balcao.lbl_Cod
                    txt_Transportador = frm_Orcamentos_Balcao.txt_Transportador
                    txt_Carteira = frm_Orcamentos_Balcao.txt_Carteira
                    txt_FrPagto = frm_Orcamentos_Balcao.txt_FrPagto
                    txt_Vendedor = frm_Orcamentos_Balcao.txt_Vendedor
                    txt_Cliente = frm_Orcamentos_Balcao.txt_Cliente
                    txt_Vendedor_Indicador_Venda = frm_Orcamentos_Balcao.txt_Vendedor_Indicador_Venda
                    txt_Obra = frm_Orcamentos_Balcao.txtObraCabecalho
                    txt_VlOutras = frm_Orcamentos_Balcao.txt_VlOutras
                    txt_VlFrete = frm_Orcamentos_Balcao.txt_VlFrete
                    txt_Frete = frm_Orcamentos_Balcao.txt_Frete
                    txt_DtEmissao = frm_Orcamentos_Balcao.txt_DtEmissao
                    txt_OBS = frm_Orcamentos_Balcao.txt_OBS
                    txt_VlDesconto = frm_Orcamentos_Balcao.txt_VlDesconto
                    txt_DtVencimento = frm_Orcamentos_Balcao.txt_DtVencimento
                    lbl_Transportador = frm_Orcamentos_Balcao.lbl_Transportador
                    lbl_Carteira = frm_Orcamentos_Balcao.lbl_Carteira
                    lbl_FrPagto = frm_Orcamentos_Balcao.lbl_FrPagto
                    lbl_Vendedor = frm_Orcamentos_Balcao.lbl_Vendedor
                    lbl_Cliente = frm_Orcamentos_Balcao.txtNomeClienteTemp
                    ed_Status = frm_Orcamentos_Balcao.ed_Status
                    ed_VlTotalNF = frm_Orcamentos_Balcao.ed_VlTotalNF
                    ' Only a numeric value replaces Nr_Dias_Validade_Orcamento, so any other text
                    ' keeps the earlier value.
                    If IsNumeric(txt_DescCampo) Then
                        Nr_Dias_Validade_Orcamento = txt_DescCampo
                    End If
            End Select
            ' The grid always starts with these four pending steps, each with Codigo 0, in order
            ' SOL, NFO, NFC, NFV. Their Origem codes identify each step.
            Lista_Dados = New List(Of Dados_Automaticos)
            Lista_Dados.Add(New Dados_Automaticos() With {.Codigo = 0, .Descricao = "Solicitação de Transferência de Estoque", .Status = "Pendente", .Origem = "SOL"})
            Lista_Dados.Add(New Dados_Automaticos() With {.Codigo = 0, .Descricao = "Nota Fiscal de Transferência de Estoque", .Status = "Pendente", .Origem = "NFO"})
            Lista_Dados.Add(New Dados_Automaticos() With {.Codigo = 0, .Descricao = "Nota Fiscal de Entrada de Mercadoria", .Status = "Pendente", .Origem = "NFC"})
            Lista_Dados.Add(New Dados_Automaticos() With {.Codigo = 0, .Descricao = "Nota Fiscal de Faturamento", .Status = "Pendente", .Origem = "NFV"})
            Carregar_Grid()
            Ds_XML = New DataSet
            Ds_XML = Get_Configuracoes_Impostos()
            ' Each settings block below copies its columns only when the first table has at least
            ' one row. Values are stored as strings, and a DBNull column becomes an empty string
            ' through ToString.
            If Ds_XML.Tables.Count > 0 Then
                If Ds_XML.Tables(0).Rows.Count > 0 Then
                    Nr_Tributacao = Ds_XML.Tables(0).Rows(0)("CD_TRIBUTACAO").ToString()
                    Pr_Credito_Simples_Nacional = Ds_XML.Tables(0).Rows(0)("PR_CREDITO_SIMPLES_NACIONAL").ToString()
                    Nr_Base_Simples_Nacional = Ds_XML.Tables(0).Rows(0)("NR_BASE_CREDITO_SIMPLES_NACIONAL").ToString()
                End If
            End If
            Dim Ds_XML_Orcamentos As New DataSet
            Ds_XML_Orcamentos = Get_Configuracoes_Orcamentos()
            If Ds_XML_Orcamentos.Tables.Count > 0 Then
                If Ds_XML_Orcamentos.Tables(0).Rows.Count > 0 Then
                    X_OBS_Carteira_NF = Ds_XML_Orcamentos.Tables(0).Rows(0)("X_OBS_CARTEIRA_NF").ToString()
                    X_OBS_FrPagto_NF = Ds_XML_Orcamentos.Tables(0).Rows(0)("X_OBS_FORMA_PAGAMENTO_NF").ToString()
                    X_OBS_Vendedor_NF = Ds_XML_Orcamentos.Tables(0).Rows(0)("X_OBS_VENDEDOR_NF").ToString()
                    X_Atualizar_Orcamento_Vencido = Ds_XML_Orcamentos.Tables(0).Rows(0)("X_ATUALIZAR_VALORES_FATURAR_ORCAMENTO_VENCIDO").ToString()
                    X_Regra_OBS_Gerar_NF = Ds_XML_Orcamentos.Tables(0).Rows(0)("X_ATUALIZA_REGRA_OBS_GERAR_NF").ToString()
                End If
            End If
            Dim Ds_XML_Faturamento As New DataSet
            Ds_XML_Faturamento = Get_Configuracoes_Faturamento()
            If Ds_XML_Faturamento.Tables.Count > 0 Then
                If Ds_XML_Faturamento.Tables(0).Rows.Count > 0 Then
                    Ds_Especie_NFE = Ds_XML_Faturamento.Tables(0).Rows(0)("DS_ESPECIE").ToString()
                    Ds_Marca_NFE = Ds_XML_Faturamento.Tables(0).Rows(0)("DS_MARCA").ToString()
                    X_Deduzir_Desconto_Financeiro = Ds_XML_Faturamento.Tables(0).Rows(0)("X_DEDUZIR_PR_DESCONTO_FINANCEIRO").ToString()
                    X_Gerar_MSG_Simples_Nacional_Automatico = Ds_XML_Faturamento.Tables(0).Rows(0)("X_GERAR_MENSAGEM_SIMPLES_NACIONAL_AUTOMATICO").ToString()
                    X_Validar_Melhor_Forma_Pagamento = Ds_XML_Faturamento.Tables(0).Rows(0)("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO").ToString()
                    X_Validar_Melhor_Forma_Pagamento_Outras_NF = Ds_XML_Faturamento.Tables(0).Rows(0)("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO_OUTRAS_NF").ToString()
                    X_Revalidar_Frete_Outros_Origem = Ds_XML_Faturamento.Tables(0).Rows(0)("X_REVALIDAR_FRETE_OUTROS_ORIGEM").ToString()
                End If
            End If
            Dim Ds_XML_Usuario As New DataSet
            Ds_XML_Usuario = Get_Configuracoes_Usuario()
            If Ds_XML_Usuario.Tables.Count > 0 Then
                If Ds_XML_Usuario.Tables(0).Rows.Count > 0 Then
                    X_Conferencia = Ds_XML_Usuario.Tables(0).Rows(0)("X_CONFERENCIA_PRODUTOS").ToString()
                End If
            End If
            Dim Ds_XML_Filial As New DataSet
            Ds_XML_Filial = Get_Configuracoes_Filial()
            If Ds_XML_Filial.Tables.Count > 0 Then
                If Ds_XML_Filial.Tables(0).Rows.Count > 0 Then
                    Cod_Almoxarifado_Padrao = Ds_XML_Filial.Tables(0).Rows(0)("CD_ALMOXARIFADO_PADRAO").ToString()
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the exit key as keystrokes instead of calling Close, so the button closes the
            ' form through the same key handling as the keyboard.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub cmb_Gerar_Click(sender As Object, e As EventArgs) Handles cmb_Gerar.Click
        Try
            ' GetValueOrDefault turns a null setting into False, so a missing setting is treated
            ' as not using the certificate centre and needs a local certificate name.
            If CentralCertificadosServico.ObterUsoCentralCertificados().GetValueOrDefault() = False Then
                ' The certificate name is kept in Ds_Nome_Certificado, so the lookup happens only
                ' while it is blank. Trim makes a name of only spaces count as blank.
                If Trim(Ds_Nome_Certificado) = "" Then
                    Ds_Nome_Certificado = nfe.Busca_Nome_X509()
                    If Trim(Ds_Nome_Certificado) = "" Then
                        MsgBox("Nenhum Certificado Localizado." & Chr(13) & "É Necessário Selecionar um Certificado Digital.", vbInformation, My.Application.Info.Title)
                        ' Without a certificate, generation stops here and Gerar_Solicitacao is
                        ' not called.
                        Exit Sub
                    End If
                End If
            End If
            Call Gerar_Solicitacao()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Get_Dados_Orcamentos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados do Orçamentos."
            Application.DoEvents()
            Dim Rst As New ADODB.Recordset
            Dim Sql As String = ""
            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                ' Client-side cursor (3), so RecordCount below returns the real row count instead
                ' of -1.
                .CursorLocation = 3
                Sql = "SELECT CD_ORCAMENTO, CD_EMPRESA, CD_FILIAL, CD_ORIGEM_DADOS, CD_USUARIO, CD_USUARIOAT, CD_ORDEM_SERVICO, CD_TIPO_ORCAMENTO, DS_TIPO_ORCAMENTO, DS_ATENCAO, DT_VENCIMENTO, DS_FANTASIA_ENTIDADE, " & _
                              "PR_INDICE_VENDA, NR_TIPO_AUTORIZACAO_CREDITO, NR_REGISTRO_BLOQUEADO_EDICAO, CD_USUARIO_EDITANDO_REGISTRO, NR_DIAS_VALIDADE_ORCAMENTO, CD_VENDEDOR, CD_CARTEIRA, " & _
                              "CD_FORMA_PAGAMENTO, CD_STATUS, CD_ENTIDADE, CD_FRETE, DS_OBS, DS_IMPOSTOS, DS_VALIDADE, DT_ENTREGA, DT_EMISSAO, DT_CADASTRO, DT_ATUALIZACAO, " & _
                              "DT_CADASTRO, DT_ATUALIZACAO, VL_FRETE, VL_OUTRAS, VL_DESCONTO, PR_DESCONTO, CD_TRANSPORTADOR, CD_STATUS_SITUACAO, CD_VENDEDOR_INDICADOR, CD_OBRA, NR_CUPOM_FISCAL, " & _
                              "X_IMPRIMIU_DAV, DS_LOGIN, DS_LOGINAT, DS_USUARIO_AUTORIZOU, DS_VENDEDOR, DS_CARTEIRA, DS_FORMA_PAGAMENTO, DS_STATUS, DS_ENTIDADE, NR_DDD_ENTIDADE, " & _
                              "NR_TELEFONE_ENTIDADE, NR_CPFCNPJ_ENTIDADE, NR_IE_ENTIDADE, DS_CIDADE_ENTIDADE, DS_UF_ENTIDADE, DS_FRETE, DS_TRANSPORTADOR, DS_STATUS_SITUACAO, " & _
                              "DS_VENDEDOR_INDICADOR, DS_OBRA, X_GERAR_NF_TRANSFERENCIA_AUTOMATICA FROM DBO.SEL_ORCAMENTOS WHERE (CD_ORCAMENTO = " & CLng(lbl_Cod.Text) & ")"
                ' Opened dynamic (2) and read-only (1). The query only reads.
                .Open(Sql, , 2, 1)
                Codigo_Pesquisado = 0
                Sql = ""
                ' Of all the selected columns, only the validity days are copied out. With no
                ' matching budget, Nr_Dias_Validade_Orcamento keeps its previous value.
                If .RecordCount > 0 Then
                    Nr_Dias_Validade_Orcamento = .Fields("NR_DIAS_VALIDADE_ORCAMENTO").Value
                End If
                Rst.Close()
                Rst = Nothing
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Carregar_Grid()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Call Loading_Inicia()
            ' Binds the in-memory list through the BindingSource, so the grid shows Lista_Dados as
            ' it is at the time of binding.
            Bs_Pesquisa.DataSource = Lista_Dados
            dgv_Pesquisa.DataSource = Bs_Pesquisa
            ' After the Shown handler's four rows this count is 4, so the no-records message
            ' appears only if Lista_Dados is empty.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", vbInformation, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If
            Call Loading_Fim()
            ' Selects the first step so the grid opens positioned on the first row.
            Bs_Pesquisa.MoveFirst()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Ajusta_NrItens()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Ajustando Itens."
            Application.DoEvents()
            Dim Rst As New ADODB.Recordset
            Dim Sql As String
            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
                ' Works only on the temporary import rows of the current user, so renumbering does
                ' not touch other users' rows.
                Sql = "SELECT * FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")"
                .Open(Sql, , 2, 1)
                Codigo_Pesquisado = 0
                Sql = ""
                If .RecordCount > 0 Then
                    .MoveFirst()
                    ' Numbering starts at 1 and follows the order in which the rows come back,
                    ' because the query has no ORDER BY. For example, three rows with CD_ID 40, 17
                    ' and 52 returned in that order get CD_ITEM 1, 2 and 3.
                    Dim Cnt_Registro As Long = 1
                    Do While Not .EOF
                        ' Each row is updated with its own UPDATE keyed by CD_ID, while the
                        ' read-only recordset is only used to walk the IDs.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET CD_ITEM = " & Cnt_Registro & " WHERE CD_ID = " & .Fields("CD_ID").Value)
                        Cnt_Registro = Cnt_Registro + 1
                        .MoveNext()
                    Loop
                End If
                Rst.Close()
                Rst = Nothing
            End With
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
End Class
