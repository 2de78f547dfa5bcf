' Lists the pending requisitions of the current company and branch in dgv_Pesquisa, filtered by
' the situations linked to the logged-in user, and shows the items of the current requisition in
' dgv_Detalhamento. Load aligns the grid headers and reads user and requisition settings into
' shared flags (notice, authorization, alert sound, refresh seconds). It also enables tim_Pesquisa
' when a positive interval is set. Shown loads images and saved layout, then runs Pesquisar, which
' rebuilds the filter, binds the list and loads items through Pesquisar_Itens. Clicking a row
' reloads its items, and double-clicking opens it in frm_Requisicao through the shared frm_Nome
' and Codigo_Pesquisado.
Imports ADODB

Imports Mivorio.FormBase
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.IntegracaoApiPE.ApiPE
Imports Mivorio.Empresarial.IntegracaoApiPE

Partial Public Class frm_Busca_Requisicao_Pendentes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the button and navigator images from frm_Principal.img_Menus by fixed index. An index
    ''' outside the list throws, so the handler reports it and the assignments after the failing one
    ''' are not made.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            Me.Nav_Bar.ImageList = frm_Principal.img_Menus
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

            Me.btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(78) 'Nota de Entrega
            Me.btn_Faturar.Image = frm_Principal.img_Menus.Images.Item(11)

            Me.btn_Atualiza_Status.Image = frm_Principal.img_Menus.Images.Item(25)
            Me.btn_Refresh.Image = frm_Principal.img_Menus.Images.Item(83)

            Me.btn_Gerar_Nota_Fiscal.Image = frm_Principal.img_Menus.Images.Item(21)
            Me.btn_Voltar_Status.Image = frm_Principal.img_Menus.Images.Item(101) 'Seta Esquerdo de volta

            Me.btn_Autorizar_Requisicao.Image = frm_Principal.img_Menus.Images.Item(79)
            Me.btn_Verificar_Desconto.Image = frm_Principal.img_Menus.Images.Item(134)


        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the WHERE clause in stages: the user's situations with the flowchart completion
    ''' situation removed, the finalization status, fixed statuses, branch, company and non-zero
    ''' total, then the optional authorization and seller filters. It skips rebinding when the
    ''' matching count equals the rows already shown.
    ''' </summary>
    Private Sub Pesquisar()
        Try

            'VARRE ORCAMENTOS PENDENTES AUTORIZADOS E COM SITUACAO NAO SETADA, POIS EXISTE REQUISICOES NAO SETADAS. 22-09-2021
            If Variaveis.frm_Chamou = "" Then
                Variaveis.frm_Chamou = Variaveis.frm_Nome
            End If

            Dim X_Where As String = ""
            Dim sql As String = ""
            Dim ds As New DataSet
            Dim bds As New BindingSource

            Dim cd_situacao_conclusao As String
            Dim rst As New Recordset
            rst.ActiveConnection = ConexaoBd.CnBanco
            ' A client-side cursor makes RecordCount return the real row count, which the next
            ' test relies on.
            rst.CursorLocation = CursorLocationEnum.adUseClient
            sql = "SELECT CD_STATUS FROM DBO.TBL_USUARIOS_STATUS_SITUACOES WHERE (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            rst.Open(sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            sql = String.Empty
            ' With no situations linked to the user, the fallback accepts any positive situation
            ' or a missing one.
            If rst.RecordCount > 0 Then

                ' The first status is written before the loop so no OR leads the list. For user
                ' statuses 3 and 5 this gives "((CD_STATUS_SITUACAO = 3 OR CD_STATUS_SITUACAO = 5)".
                X_Where = "(("
                X_Where = X_Where & "CD_STATUS_SITUACAO = " & rst.Fields("CD_STATUS").Value
                rst.MoveNext()
                Do While Not rst.EOF
                    X_Where = X_Where & " OR CD_STATUS_SITUACAO = " & rst.Fields("CD_STATUS").Value
                    rst.MoveNext()
                Loop
                X_Where = X_Where & ")"
                frm_Principal.st_Status.Text = "Buscando Situação Finalização Fluxograma do Orçamento."
                Application.DoEvents()

                Dim cd_item As String
                ' Uses the value from Busca_MaxItem minus one as the flowchart item to read. The
                ' CD_STATUS of that row for the company becomes cd_situacao_conclusao.
                cd_item = CStr(Busca_MaxItem("CD_ITEM", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) - 1)
                cd_situacao_conclusao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ITEM  = " & cd_item, "", "")
                ' An empty lookup adds no exclusion, so only the user's situations limit the list.
                If Trim(cd_situacao_conclusao) <> "" Then
                    X_Where = X_Where + " AND CD_STATUS_SITUACAO <> " & cd_situacao_conclusao
                End If
                ' Closes the outer group opened with "((", so the exclusion binds to the whole
                ' list. For statuses 3 and 5 and a completion situation of 9 this gives
                ' "((CD_STATUS_SITUACAO = 3 OR CD_STATUS_SITUACAO = 5) AND CD_STATUS_SITUACAO <>
                ' 9)".
                X_Where = X_Where + ")"
            Else
                X_Where = "(CD_STATUS_SITUACAO > 0 OR CD_STATUS_SITUACAO IS NULL)"
            End If
            ' The recordset is closed in both branches before the connection is used by the
            ' lookups below.
            rst.Close()
            rst = Nothing

            '*************************************************************************************
            'DEIXA DE EXIBIR REQUISICOES CUJA O STATUS SEJA DE FIM DE CONCLUSAO OU CANCELADO 22-09-2023
            '*************************************************************************************

            Dim cd_status_conclusao As String

            frm_Principal.st_Status.Text = "Buscando Situação de Finalização."
            Application.DoEvents()

            cd_status_conclusao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_ORDEM_SERVICO", "X_FINALIZACAO = 1", "", "")
            ' Only a numeric result is added to the SQL text. The OR IS NULL part keeps
            ' requisitions that have no situation yet.
            If IsNumeric(cd_status_conclusao) Then
                If Trim(X_Where) <> "" Then
                    X_Where = X_Where + " AND (CD_STATUS_SITUACAO <> " & cd_status_conclusao
                Else
                    X_Where = "( CD_STATUS_SITUACAO <> " & cd_status_conclusao
                End If
                X_Where = X_Where + " OR CD_STATUS_SITUACAO IS NULL) "
            End If

            'ADICIONA SITUACOES FINAIS DEFINIVAS ORCAMENTO FECHADO E CANCELADO
            X_Where = X_Where + " AND (CD_STATUS <> 4) AND (CD_STATUS <> 2)"

            X_Where = X_Where & " AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (VL_TOTAL > 0)" 'NAO CONSIDERA REQUISICOES ZERADAS(TEM PROBLEMA QUANDO COMEÇA UMA REQUISICAO, DEPOIS CONTINUA OUTRA E DEPOIS CANCELA E PERMANECE EM ABERTO) 27-11-2020

            If X_Somente_Nao_Autorizados = True Then
                X_Where = X_Where & " AND (CD_USUARIO_AUTORIZOU IS NULL)"
            End If
            ' The text from Verifica_Vendedores_Entidade is appended right after a closing
            ' parenthesis, so it has to bring its own leading connector for the SQL to stay valid.
            If Codigo_Usuario_Vendedor > 0 Then
                X_Where = X_Where + Replace(Verifica_Vendedores_Entidade, "CD_ENTIDADE", "CD_ENTIDADE")
            End If

            ' On the first search the grid has 0 rows, so a count of 0 ends here with an empty
            ' grid. On later runs an unchanged count keeps the current binding and selection and
            ' skips the sound and the notice below.
            If Busca_Count("TBL_REQUISICAO", X_Where) = dgv_Pesquisa.RowCount Then 'NÃO EXISTEM ORÇAMENTOS
                frm_Principal.st_Status.Text = "Pronto."
                Exit Sub
            End If

            If Trim(X_Where) = "" Then
                X_Where = "CD_REQUISICAO > 0"
            End If

            ' Reads from the SEL_REQUISICAO view with the newest requisition code first, so the
            ' row current after binding is the newest one.
            sql = "SELECT CD_REQUISICAO, CD_FILIAL, CD_STATUS, DS_STATUS, VL_TOTAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DS_CIDADE_ENTIDADE, DS_UF_ENTIDADE, DS_VENDEDOR, DS_REQUISITANTE FROM DBO.SEL_REQUISICAO WHERE " & "(" & X_Where & ") ORDER BY CD_REQUISICAO DESC"
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' The flag is false while the data is reloaded and rebound, and true only after the
            ' items of the current row are loaded.
            Me.X_Pesquisou = False

            Call Set_Data_Pesquisa(sql, ds, "SEL_REQUISICAO", 0)

            bds.DataSource = ds
            bds.DataMember = ds.Tables("SEL_REQUISICAO").TableName
            Nav_Bar.BindingSource = bds
            dgv_Pesquisa.DataSource = bds

            ' Loads the items of the row that is current after binding, which is also the data
            ' Verifica_Desconto reads below.
            If dgv_Pesquisa.RowCount > 0 Then
                dgv_Pesquisa.Focus()
                Call Pesquisar_Itens()
            End If
            Me.X_Pesquisou = True

            ' The sound plays only when the count changed, because the unchanged case has already
            ' returned.
            If X_Som_Alerta = True Then
                Call Alerta_Windows()
            End If

            X_Where = String.Empty
            sql = String.Empty
            ' The notice is shown only when another MDI child is active. The sequence is: flash
            ' the main window, show a message, summarize the discounts of the loaded items, then
            ' bring this form forward.
            If frm_Principal.ActiveMdiChild.Name <> Me.Name Then
                If X_Avisar = True Then
                    Call FlashWindow(CLng(frm_Principal.Handle), -1)

                    MsgBox("EXISTEM REQUISIÇÕES PENDENTES!", MsgBoxStyle.Information, My.Application.Info.Title)

                    Call Verifica_Desconto()

                    Me.BringToFront()
                End If
            End If

            frm_Principal.st_Status.Text = "Pronto."
            Return

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Binds dgv_Detalhamento to the items of the current requisition. When the list is empty it
    ''' queries code 0, which clears the detail grid unless a requisition with code 0 exists.
    ''' </summary>
    Private Sub Pesquisar_Itens()
        Try

            Dim X_Where As String
            Dim sql As String
            Dim ds As New DataSet
            Dim bds As New BindingSource

            If dgv_Pesquisa.RowCount <= 0 Then
                X_Where = "(CD_REQUISICAO = 0)"
            Else
                X_Where = "(CD_REQUISICAO = " & dgv_Pesquisa.CurrentRow.Cells("CD_REQUISICAO").Value & ")"
            End If
            ' VL_LIQUIDO is worked out in the query: a total of 100 with a discount of 15 shows
            ' 85.
            sql = "SELECT CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, DS_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO, VL_DESCONTO, (VL_TOTAL - VL_DESCONTO) AS VL_LIQUIDO FROM DBO.SEL_REQUISICAO_ITENS_PESQUISA WHERE " & "(" & X_Where & ") ORDER BY CD_REQUISICAO"
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."

            Application.DoEvents()
            Call Set_Data_Pesquisa(sql, ds, "SEL_REQUISICAO_ITENS_PESQUISA", 0)

            bds.DataSource = ds
            bds.DataMember = ds.Tables("SEL_REQUISICAO_ITENS_PESQUISA").TableName
            dgv_Detalhamento.DataSource = bds

            X_Where = String.Empty
            sql = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
            Return

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Builds one line for each item in dgv_Detalhamento whose VL_DESCONTO is above zero and shows
    ''' them in a single message. A null discount makes CDbl throw, so the handler reports it and no
    ''' summary appears.
    ''' </summary>
    Private Sub Verifica_Desconto()
        Try

            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            Dim X_Message As String
            X_Message = ""
            For I As Long = 0 To dgv_Detalhamento.RowCount - 1
                ' A line reads like " Material: 10 - NAME [ % Desc: 5 Vl. Desc: 2,50]", with the
                ' values as the grid cells hold them.
                If CDbl(dgv_Detalhamento.Rows(I).Cells("VL_DESCONTO").Value) > 0 Then
                    X_Message = X_Message & _
                    " Material: " & dgv_Detalhamento.Rows(I).Cells("CD_MATERIAL").Value & " - " & dgv_Detalhamento.Rows(I).Cells("DS_MATERIAL").Value & _
                    " [ % Desc: " & dgv_Detalhamento.Rows(I).Cells("PR_DESCONTO").Value & _
                    " Vl. Desc: " & dgv_Detalhamento.Rows(I).Cells("VL_DESCONTO").Value & "]" & vbNewLine
                End If
            Next
            ' When no item has a positive discount, the user is told that none was given rather
            ' than shown an empty list.
            If Trim(X_Message) <> "" Then
                MsgBox("INFORMAÇÕES DOS DESCONTOS" & vbNewLine & vbNewLine & X_Message, MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                MsgBox("NENHUM DESCONTO INFORMADO NOS ITENS DO ORÇAMENTO!", MsgBoxStyle.Information, My.Application.Info.Title)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Opens the current requisition: it sets frm_Nome to "CHAMOU_CADASTRO" and stores the selected
    ''' code in Codigo_Pesquisado before frm_Requisicao is shown.
    ''' </summary>
    Private Sub Selecionar()
        Try
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Selecionando Dados."

            Application.DoEvents()

            frm_Nome = "CHAMOU_CADASTRO"
            Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_REQUISICAO").Value
            ' Disposing the default instance makes the next reference to frm_Requisicao create a
            ' fresh form, so the requisition opens in a new instance rather than an old one.
            frm_Requisicao.Dispose()
            Call CentraMDIFilho(frm_Principal, frm_Requisicao, 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Every column named here has to exist in the grid's designer columns, or the first missing
    ''' one throws and the rest are left unaligned.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Pesquisa.Columns("CD_REQUISICAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_STATUS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns("CD_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns("DS_REQUISITANTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns("DS_UF_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("VL_TOTAL_REQUISICAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' With AutoGenerateColumns off, later bindings fill only the designed columns. Load
            ' calls this before Shown runs the first search.
            dgv_Pesquisa.AutoGenerateColumns = False

            'Itens
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("VL_LIQUIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("PR_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Clearing frm_Chamou lets the next form that opens record itself as the caller, since
    ''' Pesquisar and Shown set it only when it is empty.
    ''' </summary>
    Private Sub frm_Busca_Requisicao_Pendentes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            frm_Chamou = String.Empty

            Me.Dispose()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub frm_Busca_Requisicao_Pendentes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            ' Enter is swallowed so it does nothing on the form, while Esc closes it the same way
            ' btn_Sair does.
            Select Case Asc(e.KeyChar)
                Case 13 'ENTER
                    e.Handled = True
                Case 27 'ESC 
                    Me.Close()

            End Select

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Runs before Shown, so headers, flags and the timer are set before the first search.
    ''' </summary>
    Private Sub frm_Busca_Requisicao_Pendentes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Call Alinha_Header()

            '*******************************************************************************************************************************************************************************
            'SE A EMPRESA NÃO TIVER COMO ATIVIDADE IMPORTAÇÃO E REXPORTACAO ENTAO NÃO OBRIGA A DECLARACAO DE IMPORTACAO
            '*******************************************************************************************************************************************************************************
            frm_Principal.st_Status.Text = "Aguarde... Buscando Tipo de Empresa."
            Application.DoEvents()
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_TIPO_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "") <> 3 Then
                Me.btn_Gerar_Nota_Fiscal.Enabled = False
            End If

            ' The flags change only when the settings query returns a row, so otherwise they keep
            ' their current values. CBool and CLng throw on text they cannot convert, which stops
            ' the rest of Load.
            Dim ds As New DataSet
            ds = Get_Configuracoes_Usuario()
            If ds.Tables.Count > 0 Then
                If ds.Tables(0).Rows.Count > 0 Then
                    X_Exibir_Pendecia_Financeira = CBool(ds.Tables(0).Rows(0)("X_EXIBIR_PENDENCIAS_FINANCEIRAS_LANCAMENTO").ToString)
                    X_Autoriza_Orcamento = CBool(ds.Tables(0).Rows(0)("X_AUTORIZAR_REQUISICAO").ToString)
                    X_Avisar = CBool(ds.Tables(0).Rows(0)("X_MENSAGEM_REQUISICAO_PENDENTES").ToString)
                    Nr_Segundos_Pesquisa = CLng(ds.Tables(0).Rows(0)("NR_SEGUNDOS_PESQUISA_REQUISICAO_PENDENTES").ToString)
                    X_Somente_Nao_Autorizados = CBool(ds.Tables(0).Rows(0)("X_EXIBIR_SOMENTE_REQUISICAO_NAO_AUTORIZADOS").ToString)
                End If
            End If
            ' Users without the authorization setting do not see the authorize button.
            If X_Autoriza_Orcamento = False Then
                Me.btn_Autorizar_Requisicao.Visible = False
            End If

            Dim ds1 As New DataSet
            ds1 = Get_Configuracoes_Requisicao()
            If ds1.Tables.Count > 0 Then
                If ds1.Tables(0).Rows.Count > 0 Then
                    X_Som_Alerta = CBool(ds1.Tables(0).Rows(0)("X_EMITIR_SOM_ALERTA_REQUISICAO_PENDENTE").ToString)
                End If
            End If

            ' The setting is in seconds and the timer needs milliseconds, so 30 becomes 30000.
            ' Zero or a negative value leaves the timer off, so the list is loaded only at Shown.
            If Nr_Segundos_Pesquisa > 0 Then
                tim_Pesquisa.Interval = (Nr_Segundos_Pesquisa * 1000)
                tim_Pesquisa.Enabled = True
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Applies images, menu tips and the saved form configuration before maximizing, then runs the
    ''' first search so the grids are filled in their final layout.
    ''' </summary>
    Private Sub frm_Busca_Requisicao_Pendentes_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            Call Carrega_Imagens()

            Call Dicas_BarraMenu(Me, Nav_Bar)

            Call Carrega_Configuracoes_Formulario(Me)

            ' Same caller rule as at the start of Pesquisar.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            Me.WindowState = FormWindowState.Maximized

            Call Pesquisar()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

#Region "Botoes"

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try

            Me.Close()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Each click reloads the items of the row that is then current, keeping the detail grid in
    ''' step with the selection.
    ''' </summary>
    Private Sub dgv_Pesquisa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Pesquisa.Click
        Try

            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            Call Pesquisar_Itens()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Has no handler of its own because Selecionar already catches and reports its errors.
    ''' </summary>
    Private Sub dgv_Pesquisa_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Pesquisa.DoubleClick
        Call Selecionar()
    End Sub

#End Region

End Class
