' Lets the user browse pending quotes in dgv_Pesquisa, see the items of the clicked quote in
' dgv_Detalhamento, open a quote in one of two editing screens, and send it to invoicing.
' Invoicing is allowed only when the quote's status maps to the last step of the company's status
' flowchart. Load reads user and quote configuration into shared flags such as X_Habilitar_Filtro,
' Nr_Segundos_Pesquisa and controlarLiberacaoDesconto, which Shown, KeyPress and the search then
' consult. Shown sets the date filter defaults and runs the first search. Other forms are driven
' through shared variables such as frm_Nome, frm_Chamou and Codigo_Pesquisado, which are assigned
' before the target form is opened.
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Busca_Orcamentos_Pendentes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks every row of dgv_Detalhamento and builds one text line per item with a discount. It
    ''' then shows either that list or a "no discount" notice. A DBNull or non-numeric VL_DESCONTO
    ''' cell makes CDbl throw, so the Catch reports the error and no list is shown at all.
    ''' </summary>
    Private Sub Verifica_Desconto()
        'Se Possuir Desconto Avisar para que o Usuário Saiba!!!
        Try

            ' An empty item grid exits silently, without either message.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Dim Ds_Descontos As String = ""

            For i As Long = 0 To dgv_Detalhamento.RowCount - 1

                ' Only strictly positive discounts are listed. For example, rows with VL_DESCONTO
                ' 0, 5.5 and 0 produce a single line, for the second material.
                If CDbl(dgv_Detalhamento.Rows(i).Cells("VL_DESCONTO").Value) > 0 Then

                    Ds_Descontos = Ds_Descontos & " Material " & dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value & " - " &
                    dgv_Detalhamento.Rows(i).Cells("DS_MATERIAL").Value & " [ % Desc: " & dgv_Detalhamento.Rows(i).Cells("PR_DESCONTO").Value & " Vl. Desc: " &
                    dgv_Detalhamento.Rows(i).Cells("VL_DESCONTO").Value & "]" & ControlChars.NewLine

                End If
            Next

            ' Each collected entry starts with " Material", so after Trim an empty string can only
            ' mean that no row passed the discount test.
            If Trim(Ds_Descontos) <> "" Then

                MsgBox("INFORMAÇÕES DOS DESCONTOS" & ControlChars.NewLine & ControlChars.NewLine & Ds_Descontos, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

            Else
                MsgBox("NENHUM DESCONTO INFORMADO NOS ITENS DO ORÇAMENTO!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
               "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up which quote screen is configured for the branch of the current row. It stores that
    ''' row's CD_ORCAMENTO in Codigo_Pesquisado and sets frm_Nome to "CHAMOU_CADASTRO", then opens
    ''' the chosen form as an MDI child through CentraMDIFilho.
    ''' </summary>
    Private Sub Selecionar()
        Try

            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Tela de Orçamento Padrão."
            Application.DoEvents()

            ' The filter is built by concatenating the current row's CD_FILIAL. The value comes
            ' back as text, so a missing configuration row lands in the non-numeric branch below.
            Dim Nr_Tela_Orcamento_Padrao As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, _
            "NR_TELA_ORCAMENTO_ABRIR", "TBL_CONFIGURACOES_ORCAMENTOS", " CD_FILIAL = " & dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Selecionando Dados."
            Application.DoEvents()

            ' Both shared values are assigned before any form is opened, so whichever screen is
            ' chosen sees the same quote code.
            frm_Nome = "CHAMOU_CADASTRO"
            Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_ORCAMENTO").Value

            ' A value of 0 opens the large standard screen, and 1 opens the counter screen with
            ' Called set to this form's name. Any other number, for example 2, hits Case Else, so
            ' nothing opens and the status bar keeps "Selecionando Dados". Non-numeric text, such
            ' as an empty result, falls back to the standard screen.
            If IsNumeric(Nr_Tela_Orcamento_Padrao) Then
                Select Case Nr_Tela_Orcamento_Padrao
                    Case 0 'TELA PADRÃO GRANDE
                        ' The existing frm_Orcamentos instance is disposed in every opening branch
                        ' before the new screen is shown.
                        frm_Orcamentos.Dispose()
                        Call CentraMDIFilho(frm_Principal, frm_Orcamentos, 0) 'MDI
                    Case 1 'Orçamento de Balcão
                        frm_Orcamentos.Dispose()
                        frm_Orcamentos_Balcao.Called = Me.Name
                        Call CentraMDIFilho(frm_Principal, frm_Orcamentos_Balcao, 0) 'MDI
                    Case Else
                End Select
            Else
                frm_Orcamentos.Dispose()
                Call CentraMDIFilho(frm_Principal, frm_Orcamentos, 0) 'MDI
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
               "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets header alignment on both grids: codes centered, money and quantities right-aligned,
    ''' names and dates left-aligned. Each column name must exist in the grid; a missing one throws,
    ''' and because a single Catch covers the method, every line after it is skipped.
    ''' </summary>
    Private Sub Alinha_Header()
        Try


            dgv_Pesquisa.Columns("CD_ORCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_USUARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_USUARIO_AUTORIZOU").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_TRANSPORTADOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_FORMA_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_CARTEIRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_STATUS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            dgv_Pesquisa.Columns("CD_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa.Columns("DS_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            dgv_Pesquisa.Columns("DS_UF_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa.Columns("CD_STATUS_SITUACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa.Columns("VL_TOTAL_PEDIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_DESCONTO_ORCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With AutoGenerateColumns off, binding a DataSource later adds no extra columns
            ' beyond those already defined in the grid.
            dgv_Pesquisa.AutoGenerateColumns = False

            'DETALHAMENTO
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.Columns("VL_LIQUIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("PR_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_VENDA_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_CUSTO_MEDIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
               "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the two value-range boxes hold numeric text, then reformats them with the "Standard"
    ''' named format. The numeric check runs first, so Format receives either the typed number or 0.
    ''' </summary>
    Private Sub Formata_Campos()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_VlInicial.Text) Then
                txt_VlInicial.Text = 0
            End If

            If Not IsNumeric(txt_VlFinal.Text) Then
                txt_VlFinal.Text = 0
            End If

            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
               "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears frm_Chamou so that the next time this form is shown, Shown records the caller again
    ''' from frm_Nome.
    ''' </summary>
    Private Sub frm_Busca_Orcamentos_Pendentes_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            Variaveis.frm_Chamou = String.Empty

            Me.Dispose()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
               "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter moves to the next control through Enter_Tab only when the filter panel is enabled;
    ''' otherwise the key is marked handled and dropped. Esc closes the form.
    ''' </summary>
    Private Sub frm_Busca_Orcamentos_Pendentes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            Select Case Asc(e.KeyChar)
                Case 13 'TECLA ENTER
                    If X_Habilitar_Filtro = True Then
                        Call Enter_Tab(Me, e)
                    Else
                        e.Handled = True
                    End If
                Case 27 'TECLA ESC
                    Me.Close()
            End Select

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
               "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before Shown and fills every configuration flag that Shown, KeyPress and the timer
    ''' setup below depend on. Alinha_Header runs first, while the grids are still unbound.
    ''' </summary>
    Private Sub frm_Busca_Orcamentos_Pendentes_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            frm_Rel_Financeiro_Contas_Receber_Cliente = New frm_Rel_Financeiro

            Call Alinha_Header()

            frm_Principal.st_Status.Text = "Aguarde... Buscando Tipo de Empresa."
            Application.DoEvents()

            ' The text result is implicitly converted to Double. Non-numeric text throws, and the
            ' Catch then skips all the configuration reading below.
            Dim Nr_Tipo_Empresa As Double = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_TIPO_EMPRESA", "TBL_EMPRESAS", _
                                        "CD_EMPRESA = " & Codigo_Empresa, "", "")

            ' Only company type 3 keeps the invoice-generation button enabled.
            If Nr_Tipo_Empresa <> 3 Then
                btn_Gerar_Nota_Fiscal.Enabled = False
            End If

            Dim Ds As New DataSet


            'Exibir alerta somente se orçamento não autorizado [sim/não]
            'Autorizar_Orcamento [sim/não]
            'Exibir Pendencia Financeira [sim/não]

            Ds = Get_Configuracoes_Usuario()

            ' Both checks guard against an empty result. When no row comes back, the flags keep
            ' whatever values they held before.
            If Ds.Tables.Count > 0 Then
                If Ds.Tables(0).Rows.Count > 0 Then

                    ' Each column is read as text and implicitly converted into the flag's type.
                    ' Text such as "True" or "1" converts, while other text throws into the Catch.
                    X_Exibir_Pendecia_Financeira = Ds.Tables(0).Rows(0)("X_EXIBIR_PENDENCIAS_FINANCEIRAS_LANCAMENTO").ToString()
                    X_Autoriza_Orcamento = Ds.Tables(0).Rows(0)("X_AUTORIZAR_ORCAMENTO").ToString()
                    X_Avisar = Ds.Tables(0).Rows(0)("X_MENSAGEM_ORCAMENTOS_PENDENTES").ToString()
                    Nr_Segundos_Pesquisa = Ds.Tables(0).Rows(0)("NR_SEGUNDOS_PESQUISA_ORCAMENTOS_PENDENTES").ToString()
                    X_Somente_Nao_Autorizados = Ds.Tables(0).Rows(0)("X_EXIBIR_SOMENTE_ORCAMENTOS_NAO_AUTORIZADOS").ToString()
                    X_Filtrar_Filial = Ds.Tables(0).Rows(0)("X_EXIBIR_ORCAMENTOS_PENDENTES_SOMENTE_FILIAL_LOGADA").ToString()
                    X_Habilitar_Filtro = Ds.Tables(0).Rows(0)("X_HABILITAR_FILTRO_ORCAMENTOS_PENDENTES").ToString()

                End If
            End If

            ' User code 0 skips this check, so that user keeps the authorize button visible
            ' whatever X_AUTORIZAR_ORCAMENTO says.
            If Codigo_Usuario <> 0 Then

                If X_Autoriza_Orcamento = False Then
                    Me.btn_Autorizar_Orcamento.Visible = False
                End If

            End If

            Dim Ds_Conf As New DataSet

            'X_EMITIR_SOM_ALERTA_ORCAMENTO_PENDENTE
            'X_FINALIZAR_AUTORIZAR
            'X_STATUS_SITUACAO_FATURAMENTO_LIMITE_CREDITO_DISPONIVEL

            Ds_Conf = Get_Configuracoes_Orcamentos()

            If Ds_Conf.Tables.Count > 0 Then
                If Ds_Conf.Tables(0).Rows.Count > 0 Then

                    X_Som_Alerta = Ds_Conf.Tables(0).Rows(0)("X_EMITIR_SOM_ALERTA_ORCAMENTO_PENDENTE").ToString()
                    X_Finalizar_Situacao_Autorizar_Orcamento = Ds_Conf.Tables(0).Rows(0)("X_FINALIZAR_AUTORIZAR").ToString()
                    X_Status_Situacao_Faturamento_Limite_Orcamento = Ds_Conf.Tables(0).Rows(0)("X_STATUS_SITUACAO_FATURAMENTO_LIMITE_CREDITO_DISPONIVEL").ToString()

                End If
            End If

            ' Periodic searching is set up only when the manual filter is off and a positive
            ' number of seconds is configured. For example, 30 seconds gives an Interval of 30000
            ' ms.
            If X_Habilitar_Filtro = False Then

                If Nr_Segundos_Pesquisa > 0 Then
                    Me.tim_Pesquisa.Interval = Nr_Segundos_Pesquisa * 1000
                    Me.tim_Pesquisa.Enabled = True
                End If

            End If

            'BUSCA CONFIGURAÇÃO DE LIBERAÇÃO DE DESCONTO
            Dim controlarLiberacaoDesconto As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_CONTROLAR_LIBERACAO_DESCONTO_PEDIDO_ORCAMENTO",
                                                                 "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

            ' An empty result leaves the field at its prior value. Convert.ToBoolean accepts
            ' "True" or "False" text, and any other text throws into the Catch.
            If controlarLiberacaoDesconto <> "" Then
                Me.controlarLiberacaoDesconto = Convert.ToBoolean(controlarLiberacaoDesconto)
            End If

            ' Discount-release control allows several quotes to be selected at once and shows the
            ' pending-discount checkbox.
            If Me.controlarLiberacaoDesconto Then
                Me.dgv_Pesquisa.MultiSelect = True
                Me.ckPendentesDesconto.Visible = True
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
               "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after Load, so the flags it reads are already set. It finishes by maximizing the form
    ''' and running the first search.
    ''' </summary>
    Private Sub frm_Busca_Orcamentos_Pendentes_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try

            Call Carrega_Imagens()

            Call Dicas_BarraMenu(Me, Me.Nav_Bar)

            Call Carrega_Configuracoes_Formulario(Me)

            Call Formata_Campos()

            ' With the filter enabled, both emission dates default to the server login date, so
            ' the first search covers that one day.
            If X_Habilitar_Filtro = True Then
                Me.txt_DtEmissao_Inicial.Text = Dt_Servidor_Login
                Me.txt_DtEmissao_Final.Text = Dt_Servidor_Login
                Me.btn_Filtro_Orcamento_Pendente.Visible = True
                Me.btn_Filtro_Orcamento_Pendente.Checked = True
                Me.gb_Filtro.Visible = True
            End If

            ' The caller name is captured only if FormClosed has cleared it, which keeps the first
            ' caller when the value is already set.
            If Variaveis.frm_Chamou = "" Then
                Variaveis.frm_Chamou = Variaveis.frm_Nome
            End If

            Me.WindowState = FormWindowState.Maximized

            Call Pesquisar()


        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
               "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
               "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the status buttons only when the current row has a numeric CD_STATUS_SITUACAO. It
    ''' then reloads the items and services of that row.
    ''' </summary>
    Private Sub dgv_Pesquisa_Click(sender As System.Object, e As System.EventArgs) Handles dgv_Pesquisa.Click
        Try

            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            If Not IsNumeric(Me.dgv_Pesquisa.CurrentRow.Cells("CD_STATUS_SITUACAO").Value) Then
                Me.btn_Atualiza_Status.Enabled = False
                Me.btn_Voltar_Status.Enabled = False
            Else
                Me.btn_Atualiza_Status.Enabled = True
                Me.btn_Voltar_Status.Enabled = True
            End If

            Call Pesquisar_Itens()
            Call Pesquisar_Servicos()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
               "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Has no Try of its own; Selecionar catches and reports its own errors.
    ''' </summary>
    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Pesquisa.DoubleClick
        Call Selecionar()
    End Sub


    ''' <summary>
    ''' Checks that the company has a status flowchart and shows the customer's DS_OBS note if there
    ''' is one. It then maps the quote's status to a flowchart CD_ITEM and allows invoicing only
    ''' when that item equals the flowchart row count minus one.
    ''' </summary>
    Private Sub btn_Faturar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Faturar.Click
        Try

            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Fluxograma de Situação de Orçamento."
            Application.DoEvents()

            ' With no flowchart rows, the method stops here. That guarantees the count used below
            ' is at least 1.
            If Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) <= 0 Then
                MsgBox("Fluxograma para Faturamento não Configurado no Cadastro da Empresa.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Item de Situação de Orçamento."

            Dim Ds_Cliente As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_OBS", "TBL_ENTIDADES", _
                                                   "CD_ENTIDADE = " & dgv_Pesquisa.CurrentRow.Cells("CD_ENTIDADE").Value, "", "")

            If Ds_Cliente <> "" Then
                MsgBox(Ds_Cliente, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            End If

            Application.DoEvents()

            Dim Nr_Status_Pode_Faturar As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ITEM", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", _
                                         "CD_EMPRESA = " & Codigo_Empresa & " And CD_STATUS  = " & dgv_Pesquisa.CurrentRow.Cells("CD_STATUS_SITUACAO").Value, "", "")

            ' A status with no flowchart entry becomes "0". Since the maximum below is always at
            ' least 1, such a quote can never be invoiced.
            If Not IsNumeric(Nr_Status_Pode_Faturar) Then
                Nr_Status_Pode_Faturar = "0"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Item Finalização Fluxograma do Orçamento."
            Application.DoEvents()

            ' For example, a flowchart with 4 rows gives "3". With a single row, 1 - 1 = 0, which
            ' is raised to "1" below.
            Dim Nr_Situacao_Maxima As String = Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) - 1

            If Nr_Situacao_Maxima = "0" Then
                Nr_Situacao_Maxima = "1"
            End If

            frm_Principal.st_Status.Text = "Verificando se Situação Permite Faturamento Fluxograma do Orçamento."
            Application.DoEvents()

            ' Both sides are compared as numbers, so "3" and "3.0" would still match.
            If CDbl(Nr_Status_Pode_Faturar) = CDbl(Nr_Situacao_Maxima) Then

                frm_Chamou = Me.Name
                Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_ORCAMENTO").Value

                ' The check below reads Codigo_Pesquisado after Centra_Detalhamento returns. The
                ' invoice form therefore opens only if the value is still positive at that point.
                Call Centra_Detalhamento(frm_Importar_Lancamentos, 0)

                If Codigo_Pesquisado > 0 Then
                    frm_Nome = "CHAMOU_CADASTRO"
                    Call CentraMDIFilho(frm_Principal, frm_Notas_Faturamento, 0) 'MDI
                End If

            Else

                ' The required status description is read from the flowchart row whose CD_ITEM is
                ' the computed maximum, so the message names the status the quote must reach.
                Dim Ds_Status As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_STATUS", "SEL_EMPRESAS_FLUXOGRAMA_SITUACOES", _
                                                     "CD_EMPRESA = " & Codigo_Empresa & " And CD_ITEM = " & Nr_Situacao_Maxima, "", "")

                MsgBox("Status do Orçamento não Permite Gerar Faturamento." & ControlChars.NewLine &
                       "Para Faturar o Orçamento a Situação deve ser igual à [ " & Ds_Status & " ]", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If


        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
               "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the DataSource so the grid empties before the reload, and wraps Pesquisar between
    ''' Loading_Inicia and Loading_Fim. This handler has no Try, so an exception here is not routed
    ''' to Trata_Erros by this method.
    ''' </summary>
    Private Sub btn_Refresh_Click(sender As System.Object, e As System.EventArgs) Handles btn_Refresh.Click

        dgv_Pesquisa.DataSource = Nothing
        Call Loading_Inicia(False)
        Call Pesquisar()
        Call Loading_Fim(False)

    End Sub

End Class
