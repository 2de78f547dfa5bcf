' Lists pending orders and moves them toward invoicing. On load the form reads the company type
' and the user and order configuration flags into shared variables, then calls Pesquisar to fill
' dgv_Pesquisa. Every button works on the grid's current row. Faturar checks the company's
' invoicing flowchart and the order's status before opening the import and invoice screens. The
' two status buttons reopen the order row to check its edit lock, call Procedures to move the
' status forward or back, and reload the grid on success. Any exception goes to Trata_Erros
' together with the method name.
Imports ADODB

Partial Public Class frm_Busca_Pedidos_Pendentes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads every setting before Pesquisar runs at the end, so the first search and the buttons
    ''' already reflect the branch filter, restriction and discount flags; an exception at any step
    ''' skips the search.
    ''' </summary>
    Private Sub frm_Busca_Pedidos_Pendentes_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Alinha_Header()

            '#######################################################################################################
            ' BUSCANDO OS DADOS REFERENTES AOS PARAMETROS DO USUARIO LOGADO.
            '#######################################################################################################
            frm_Principal.st_Status.Text = "Aguarde... Buscando Tipo de Empresa."
            ' DoEvents lets the status bar repaint its text before the next blocking database
            ' lookup.
            Application.DoEvents()

            ' Invoice generation stays enabled only when the company's NR_TIPO_EMPRESA compares
            ' equal to 3; any other value disables the button.
            If Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_TIPO_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "") <> 3 Then
                btn_Gerar_Nota_Fiscal.Enabled = False
            End If

            Dim dsConf_Usuario As DataSet
            dsConf_Usuario = New DataSet
            ' The new DataSet is replaced at once by the returned one. Only the first row of the
            ' first table is read, and with no table or no row the flags keep whatever values they
            ' already held.
            dsConf_Usuario = Get_Configuracoes_Usuario()

            If dsConf_Usuario.Tables.Count > 0 Then
                If dsConf_Usuario.Tables(0).Rows.Count > 0 Then
                    X_Filtrar_Filial = dsConf_Usuario.Tables(0).Rows(0).Item("X_EXIBIR_PEDIDOS_PENDENTES_SOMENTE_FILIAL_LOGADA").ToString()
                    X_Exibir_Pendecia_Financeira = dsConf_Usuario.Tables(0).Rows(0).Item("X_EXIBIR_PENDENCIAS_FINANCEIRAS_LANCAMENTO").ToString()
                End If
            End If

            Dim dsConf_Usuario_Pedidos As DataSet
            dsConf_Usuario_Pedidos = New DataSet
            ' The order settings follow the same pattern: restriction use, exporting the order
            ' code into the invoice notes, and alphabetical item order are copied from the first
            ' row as text.
            dsConf_Usuario_Pedidos = Get_Configuracoes_Pedidos()

            If dsConf_Usuario_Pedidos.Tables.Count > 0 Then
                If dsConf_Usuario_Pedidos.Tables(0).Rows.Count > 0 Then
                    X_Usa_Restricao = dsConf_Usuario_Pedidos.Tables(0).Rows(0).Item("X_USA_RESTRICAO").ToString()
                    X_Exportar_Cod_Pedido_OBS_NF = dsConf_Usuario_Pedidos.Tables(0).Rows(0).Item("X_EXPORTAR_CODIGO_PEDIDO_OBS_NF").ToString
                    OrdemAlfabetica = dsConf_Usuario_Pedidos.Tables(0).Rows(0).Item("X_GERAR_ITENS_ORDEM_ALFABETICA").ToString
                End If
            End If

            ' Read per company and branch. An empty result leaves controlarLiberacaoDesconto at
            ' its current value.
            Dim controlarLiberacaoDescontoParam As String =
                Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                           Me.Name,
                                           "X_CONTROLAR_LIBERACAO_DESCONTO_PEDIDO_ORCAMENTO",
                                           "TBL_NOTAS_FATURAMENTO_CONFIGURACOES",
                                           "CD_EMPRESA = " & CStr(Codigo_Empresa) & " AND CD_FILIAL = " & CStr(Codigo_Filial),
                                           "",
                                           "")

            If controlarLiberacaoDescontoParam <> "" Then
                ' Convert.ToBoolean accepts only text such as "True" or "False". Other text, for
                ' example "1", throws, and the Catch then skips Pesquisar.
                controlarLiberacaoDesconto = Convert.ToBoolean(controlarLiberacaoDescontoParam)
            End If

            ' When discount release is controlled, the grid allows several rows to be selected,
            ' and the pending-discount panel and its button are shown.
            If controlarLiberacaoDesconto Then
                dgv_Pesquisa.MultiSelect = True
                pnlPendentesDesconto.Visible = True
                btnPermirDesconto.Visible = True
            End If

            Pesquisar()
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reformats both value-range boxes with the "Standard" named format, which shows two decimal
    ''' places and group separators.
    ''' </summary>
    Private Sub FormataCampos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."

            txt_ValorDe.Text = Format(txt_ValorDe.Text, "Standard")
            txt_ValorAte.Text = Format(txt_ValorAte.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Images, menu tips, saved form settings and field setup run only once the form is visible.
    ''' frm_Chamou gets frm_Nome only when it is empty, so a value already set before the form
    ''' opened is kept.
    ''' </summary>
    Private Sub frm_Busca_Pedidos_Pendentes_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Configuracoes_Formulario(Me)
            Call Configura_Campos(Me)

            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            Me.WindowState = FormWindowState.Maximized
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' A double-click passes the current row on to Selecionar.
    ''' </summary>
    Private Sub dgv_Pesquisa_DoubleClick(sender As System.Object, e As System.EventArgs) Handles dgv_Pesquisa.DoubleClick
        Call Selecionar()
    End Sub

    ''' <summary>
    ''' The checks run in order: the grid has rows, the company has a flowchart, and the order's
    ''' status sits at the flowchart step that allows invoicing.
    ''' </summary>
    Private Sub btn_Faturar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Faturar.Click
        Try
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            If Funcoes.Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa) <= 0 Then
                MsgBox("Fluxograma para Faturamento não Configurado no Cadastro da Empresa.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, My.Application.Info.Title)
                Exit Sub
            End If

            '#######################################################################################################
            ' SE STATUS DO PEDIDO NÃO PERMITIR O FATURAMENTO, O MESMO NÃO SERÁ GERADO.
            '#######################################################################################################
            Dim STATUS_PEDIDO_FINALIZADO_FLUXOGRAMA As String
            Dim STATUS_PEDIDO_FINALIZADO_FATURAMENTO As String

            frm_Principal.st_Status.Text = "Aguarde... Buscando Item de Status de Pedido."
            Application.DoEvents()

            ' Finds the flowchart item (CD_ITEM) that matches the row's CD_STATUS. When no step
            ' matches, the non-numeric result becomes "0".
            STATUS_PEDIDO_FINALIZADO_FLUXOGRAMA = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ITEM", "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa & " And CD_STATUS  = " & CLng(dgv_Pesquisa.CurrentRow.Cells.Item("CD_STATUS").Value), "", "")

            If Not IsNumeric(STATUS_PEDIDO_FINALIZADO_FLUXOGRAMA) Then
                STATUS_PEDIDO_FINALIZADO_FLUXOGRAMA = "0"
            End If

            '#######################################################################################################
            ' SE FATURAR NA ULTIMA POSICAO DO FLUXOGRAMA.
            '#######################################################################################################
            frm_Principal.st_Status.Text = "Aguarde... Buscando Item Finalização Fluxograma do Pedido."
            Application.DoEvents()

            ' The target step is the number of flowchart rows minus one, and the number is stored
            ' as text. With 4 rows the target is "3"; with a single row the result "0" is raised
            ' to "1".
            STATUS_PEDIDO_FINALIZADO_FATURAMENTO = Funcoes.Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa) - 1

            If STATUS_PEDIDO_FINALIZADO_FATURAMENTO = "0" Then
                STATUS_PEDIDO_FINALIZADO_FATURAMENTO = "1"
            End If

            '#######################################################################################################
            ' SE STATUS DO PEDIDO ESTIVER MENOR QUE 0 FLUXOGRAMA, O MESMO NÃO SERÁ GERADO.
            '#######################################################################################################
            frm_Principal.st_Status.Text = "Verificando se Status Permite Faturamento Fluxograma do Pedido."
            Application.DoEvents()

            ' Invoicing goes ahead when the order's step equals the target or its DS_STATUS is
            ' "PARCIAL". With 4 flowchart rows, an order at item 3 passes and one at item 2 gets
            ' the message below.
            If CDbl(STATUS_PEDIDO_FINALIZADO_FLUXOGRAMA) = CDbl(STATUS_PEDIDO_FINALIZADO_FATURAMENTO) Or dgv_Pesquisa.CurrentRow.Cells.Item("DS_STATUS").Value = "PARCIAL" Then
                ' While Get_Restricoes_Pedido runs, frm_Chamou carries the "_Restricao" suffix. A
                ' True result stops invoicing before any screen opens.
                If X_Usa_Restricao Then
                    frm_Chamou = Me.Name & "_Restricao"
                    If Get_Restricoes_Pedido(dgv_Pesquisa.CurrentRow.Cells.Item("CD_PEDIDO").Value) Then
                        Exit Sub
                    End If
                End If

                ' frm_Chamou goes back to the plain form name, and the order code is placed in
                ' Codigo_Pesquisado before the import screen opens.
                frm_Chamou = Me.Name
                Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells.Item("CD_PEDIDO").Value
                Centra_Detalhamento(frm_Importar_Lancamentos, 0)
                ' Codigo_Pesquisado is tested again after frm_Importar_Lancamentos is shown; only
                ' a positive code opens an invoice form.
                If Codigo_Pesquisado > 0 Then
                    frm_Nome = "CHAMOU_CADASTRO"
                    ' NR_DESTINO_GERAR_NF equal to "1" opens frm_Outras_Notas. A null or any other
                    ' value opens frm_Notas_Faturamento.
                    If Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells.Item("NR_DESTINO_GERAR_NF").Value) Then
                        If dgv_Pesquisa.CurrentRow.Cells.Item("NR_DESTINO_GERAR_NF").Value = "1" Then
                            CentraMDIFilho(frm_Principal, frm_Outras_Notas, 0)
                        Else
                            CentraMDIFilho(frm_Principal, frm_Notas_Faturamento, 0)
                        End If
                    Else
                        CentraMDIFilho(frm_Principal, frm_Notas_Faturamento, 0)
                    End If
                End If
            Else
                Dim DS_Status_Pedido As String

                ' Fetches the description of the target step from the SEL_ view, so the message
                ' can name the status the order must reach.
                DS_Status_Pedido = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_STATUS", "SEL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa & " And CD_ITEM = " & STATUS_PEDIDO_FINALIZADO_FATURAMENTO, "", "")

                MsgBox("Status do Pedido não Permite Gerar Faturamento." & vbNewLine &
                        "Para Faturar o Pedido o Status deve ser igual à [ " & DS_Status_Pedido & " ]", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, My.Application.Info.Title)

            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unbinds the grid and runs Pesquisar again between the loading indicator calls. This handler
    ''' has no Try, so an error here is not passed to Trata_Erros.
    ''' </summary>
    Private Sub btn_Refresh_Click(sender As System.Object, e As System.EventArgs) Handles btn_Refresh.Click
        dgv_Pesquisa.DataSource = Nothing
        Call Procedures.Loading_Inicia(False)
        Call Pesquisar()
        Call Procedures.Loading_Fim(False)
    End Sub

    ''' <summary>
    ''' Advances the current order's status, but only after confirming that nobody else is editing
    ''' the order.
    ''' </summary>
    Private Sub btn_Atualiza_Status_Click(sender As System.Object, e As System.EventArgs) Handles btn_Atualiza_Status.Click
        Try
            Dim rsPedido As Recordset

            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            rsPedido = New Recordset
            rsPedido.ActiveConnection = ConexaoBd.CnBanco
            rsPedido.CursorLocation = CursorLocationEnum.adUseClient

            ' Fetches only the edit-lock columns of the current order, through a client-side
            ' cursor on the shared connection.
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 1, rsPedido, "SELECT CD_USUARIO_EDITANDO_REGISTRO, NR_REGISTRO_BLOQUEADO_EDICAO, CD_USUARIO_EDITANDO_REGISTRO FROM DBO.TBL_PEDIDOS WHERE (CD_PEDIDO = " & CLng(dgv_Pesquisa.CurrentRow.Cells.Item("CD_PEDIDO").Value) & ")")

            ' When Set_Registro_Bloqueado returns True the order is treated as locked and the
            ' action stops. In both branches the recordset is closed when State is 1 (open) and
            ' then released.
            If Set_Registro_Bloqueado(False, 1, rsPedido, Me) Then
                If rsPedido.State = 1 Then
                    rsPedido.Close()
                End If
                rsPedido = Nothing
                Exit Sub
            Else
                If rsPedido.State = 1 Then
                    rsPedido.Close()
                End If
                rsPedido = Nothing
            End If

            ' On success the grid is unbound and filled again, so the row shows the new status.
            If Procedures.Atualiza_Status_Pedido(dgv_Pesquisa.CurrentRow.Cells.Item("CD_PEDIDO").Value, dgv_Pesquisa.CurrentRow.Cells.Item("CD_STATUS").Value, dgv_Pesquisa.CurrentRow.Cells.Item("DS_STATUS").Value, dgv_Pesquisa.CurrentRow.Cells.Item("DS_CLIENTE").Value, Me.Name, X_Usa_Restricao) Then
                dgv_Pesquisa.DataSource = Nothing
                Call Pesquisar()
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same lock check as the advance button, then Voltar_Status_Pedido moves the order
    ''' back one status with the same arguments.
    ''' </summary>
    Private Sub btn_Voltar_Status_Click(sender As System.Object, e As System.EventArgs) Handles btn_Voltar_Status.Click
        Try
            Dim rsPedido As Recordset

            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            rsPedido = New Recordset
            rsPedido.ActiveConnection = ConexaoBd.CnBanco
            rsPedido.CursorLocation = CursorLocationEnum.adUseClient

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 1, rsPedido, "SELECT CD_USUARIO_EDITANDO_REGISTRO, NR_REGISTRO_BLOQUEADO_EDICAO, CD_USUARIO_EDITANDO_REGISTRO FROM DBO.TBL_PEDIDOS WHERE (CD_PEDIDO = " & CLng(dgv_Pesquisa.CurrentRow.Cells.Item("CD_PEDIDO").Value) & ")")

            If Set_Registro_Bloqueado(False, 1, rsPedido, Me) Then
                If rsPedido.State = 1 Then
                    rsPedido.Close()
                End If
                rsPedido = Nothing
                Exit Sub
            Else
                If rsPedido.State = 1 Then
                    rsPedido.Close()
                End If
                rsPedido = Nothing
            End If

            ' When Voltar_Status_Pedido returns False the grid is left as it is, with no reload.
            If Procedures.Voltar_Status_Pedido(dgv_Pesquisa.CurrentRow.Cells.Item("CD_PEDIDO").Value, dgv_Pesquisa.CurrentRow.Cells.Item("CD_STATUS").Value, dgv_Pesquisa.CurrentRow.Cells.Item("DS_STATUS").Value, dgv_Pesquisa.CurrentRow.Cells.Item("DS_CLIENTE").Value, Me.Name, X_Usa_Restricao) Then
                dgv_Pesquisa.DataSource = Nothing
                Call Pesquisar()
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
