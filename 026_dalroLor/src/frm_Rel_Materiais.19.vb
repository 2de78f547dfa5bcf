' Runs the delivery-control report and backs the lookup boxes that feed the materials report
' filters. Controle_Entrega checks the date range against the shared ErrorProvider on
' frm_Principal. It then rebuilds the current user's rows in TMP_CONTROLE_ENTREGAS and calls
' Relatorio only when rows exist. The Marca, Lote, CME and Classificacao boxes follow one pattern:
' KeyPress filters keys through Numeros, the search key opens a lookup form, and Validating turns
' the typed code into a description label or sets an error and cancels. Each handler with a Try
' block sends exceptions to Trata_Erros together with its own method name.
Imports ADODB

Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the delivery-control report in four steps. It validates the dates, stops if the form
    ''' has errors, clears this user's temporary rows, and refills them with the SQL from
    ''' GetSqlCarregarTabelaControleEntrega. It prints only when the refill produced rows.
    ''' </summary>
    Private Sub Controle_Entrega()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            ' DoEvents lets the status bar repaint before the synchronous checks and database
            ' calls block the UI thread.
            Application.DoEvents()

            'Validação dos campos
            If IsDate(txt_DtInicial.Text) = False Then
                ' Both date checks always run, so two empty or unparsable fields get two separate
                ' error markers.
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsDate(txt_DtFinal.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If
            ' The order check runs only when both texts parse, because CDate would throw on
            ' invalid text. The marker goes on the initial date: initial 10/05 with final 01/05
            ' flags txt_DtInicial.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                'Validando se a data final é menor que a data inicial
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' Verifica_ErrorProvider receives the whole form and the shared provider. When it
            ' returns True, the user is warned and focus moves to a flagged control through
            ' Seta_Foco_Erro. The run stops before any table is touched.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Loading_Inicia and Loading_Fim bracket the delete and the refill, which are the only
            ' database statements in this run.
            Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Rows are keyed by CD_USUARIO, so only the current user's earlier results are removed
            ' and other users' rows stay. The refill below depends on this delete running first;
            ' without it, old rows would reach the new report.
            ConexaoBd.CnBanco.Execute($"DELETE FROM DBO.TMP_CONTROLE_ENTREGAS WHERE CD_USUARIO = {Codigo_Usuario}")

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lançamentos."
            Application.DoEvents()
            ' The statement from GetSqlCarregarTabelaControleEntrega runs directly on the shared
            ' connection ConexaoBd.CnBanco. The count check below looks for this user's rows in
            ' TMP_CONTROLE_ENTREGAS, so the statement's output must land there.
            ConexaoBd.CnBanco.Execute(GetSqlCarregarTabelaControleEntrega())

            Loading_Fim(False)

            ' When no rows match, Relatorio is never called and the status still ends at
            ' "Pronto.". An empty period therefore produces neither a report nor a message.
            If Busca_RecordCount("TMP_CONTROLE_ENTREGAS", "CD_USUARIO = " & Codigo_Usuario) = True Then
                '-- Chama relatório
                Relatorio("")
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The method name comes from reflection, so the error text names Controle_Entrega
            ' without a hard-coded string.
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name()}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Marca_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Marca.GotFocus
        ComFocus(Me, txt_Marca, "Código da Marca.", 0)
    End Sub

    Private Sub txt_Marca_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Marca.LostFocus
        SemFocus(Me, txt_Marca, 1)
    End Sub

    Private Sub txt_Marca_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Marca.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same lookup as the button, reusing
            ' btn_Marca_Click with this event's arguments.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Marca_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Marca_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Marca.KeyPress
        ' Numeros receives the typed character's code, and its result replaces the key, so Numeros
        ' decides what reaches the box. Every code box and the page box in this form use the same
        ' filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Turns the typed brand code into DS_MARCA. Setting e.Cancel keeps focus in the box until the
    ''' user enters a known code or non-numeric text.
    ''' </summary>
    Private Sub txt_Marca_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Marca.Validating
        Try
            ' When the box holds txt_DescCampo, the handler returns before any query and leaves
            ' both the label and the error marker as they were.
            If txt_Marca.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Marca.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount reliable for the empty check below;
                    ' ADO server-side forward-only cursors can report -1 instead.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The X_ATIVO = 1 condition makes an inactive brand behave like an unknown
                    ' code, giving an error marker and cancelled validation.
                    Sql = "SELECT DS_MARCA " & _
                          "FROM DBO.TBL_MATERIAIS_MARCA " & _
                          "WHERE CD_MARCA = " & txt_Marca.Text & " AND (X_ATIVO = 1)"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Marca.Text = .Fields("DS_MARCA").Value
                        ' Passing an empty message removes any marker left by an earlier failed
                        ' lookup. This matters because Controle_Entrega checks the same provider
                        ' through Verifica_ErrorProvider.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rst = Nothing
                End With
            Else
                ' Non-numeric text, including an empty box, is accepted: the description is
                ' blanked and no error remains on the field.
                lbl_Marca.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets frm_Nome, then opens frm_PesqPadrao for frm_Materiais_Marca. Mid keeps at most 17
    ''' characters of the form's Name, so a Name of frm_Rel_Materiais (exactly 17 characters) yields
    ''' frm_Rel_Materiais_Marca.
    ''' </summary>
    Private Sub btn_Marca_Click(sender As System.Object, e As System.EventArgs) Handles btn_Marca.Click
        '-- Descrição: Chama tela de pesquisa

        Try
            'Chama tela pesquisa
            frm_Nome = Mid(Me.Name, 1, 17) & "_Marca"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Lote.GotFocus
        ComFocus(Me, txt_Lote, "Código do Lote.", 0)
    End Sub

    Private Sub txt_Lote_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Lote.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Lote_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lote.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Lote_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Lote.LostFocus
        SemFocus(Me, txt_Lote, 1)
    End Sub

    ''' <summary>
    ''' Same lookup as the brand box, against TBL_LOTES, but with no active-flag condition, so any
    ''' stored lot code resolves to DS_LOTE.
    ''' </summary>
    Private Sub txt_Lote_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Lote.Validating
        Try
            If txt_Lote.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Lote.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_LOTE " & _
                          "FROM DBO.TBL_LOTES " & _
                          "WHERE CD_LOTE = " & txt_Lote.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus on txt_Lote while the marker stays set, so the
                        ' user must correct or clear the code before leaving the box.
                        e.Cancel = True
                    Else
                        lbl_Lote.Text = .Fields("DS_LOTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_Lote.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Lots use their own search form, frm_PesqLotes, with an empty table-form name. frm_Nome gets
    ''' the 17-character prefix with no suffix, unlike the Marca and Classificacao buttons.
    ''' </summary>
    Private Sub btn_Lote_Click(sender As Object, e As System.EventArgs) Handles btn_Lote.Click
        '-- Descrição: Chama tela de pesquisa

        Try
            'Chama tela pesquisa
            frm_Nome = Mid(Me.Name, 1, 17)
            Centra_Pesquisa(frm_PesqLotes, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For the report chosen in cmb_Relatorio, passes Informacao_Tabelas the temporary table the
    ''' report reads and the objects that fill it. Text that matches no Case does nothing.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            Select Case cmb_Relatorio.Text
                Case "Estoque Geral"
                    Informacao_Tabelas(Me, "TMP_MATERIAIS_ESTOQUE", "SEL_MATERIAIS_ESTOQUE")

                ' Both movement reports share TMP_KARDEX. The ten SRE_KARDEX names are joined with
                ' vbCrLf and vbTab, so each appears on its own indented line.
                Case "Estoque Movimentação", "Estoque Livro de Movimentação"
                    Informacao_Tabelas(Me, "TMP_KARDEX", "SRE_KARDEX_COMPRAS_NOTAFISCAL_ENTRADA" & vbCrLf & vbTab &
                                                         "SRE_KARDEX_NOTAS_EMITIDAS_ENTRADAS" & vbCrLf & vbTab &
                                                         "SRE_KARDEX_NOTAS_FATURAMENTO" & vbCrLf & vbTab &
                                                         "SRE_KARDEX_NOTAS_EMITIDAS_SAIDAS" & vbCrLf & vbTab &
                                                         "SRE_KARDEX_CONTAGEM" & vbCrLf & vbTab &
                                                         "SRE_KARDEX_TRANSFERENCIAS" & vbCrLf & vbTab &
                                                         "SRE_KARDEX_REQUISICAO" & vbCrLf & vbTab &
                                                         "SRE_KARDEX_ORDEM_PRODUCAO_CONSUMO" & vbCrLf & vbTab &
                                                         "SRE_KARDEX_PDV" & vbCrLf & vbTab &
                                                         "SRE_KARDEX_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO")

                Case "Inventário"
                    Informacao_Tabelas(Me, "TMP_INVENTARIO", "SEL_MATERIAIS_ESTOQUE")

                Case "Cadastros"
                    Informacao_Tabelas(Me, "TMP_MATERIAIS_CADASTRO", "SEL_MATERIAIS")

                ' No source object is passed here; Controle_Entrega fills this table with the SQL
                ' from GetSqlCarregarTabelaControleEntrega.
                Case "Controle de Entrega"
                    Informacao_Tabelas(Me, "TMP_CONTROLE_ENTREGAS", "")

                Case "Estoque Sem Movimentação"
                    Informacao_Tabelas(Me, "TMP_KARDEX", "")

                Case "Estoque Armamento"
                    Informacao_Tabelas(Me, "", "")

            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CME.GotFocus
        ComFocus(Me, txt_CME, "Código da Natureza.", 0)
    End Sub

    Private Sub txt_CME_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CME.LostFocus
        SemFocus(Me, txt_CME, 1)
    End Sub

    Private Sub txt_CME_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CME.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' As in the other code boxes, the search key reuses the button handler, so the
                ' keyboard and the button open the same lookup.
                btn_CME_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup pattern against TBL_CME, again with no active-flag filter. Non-numeric text
    ''' clears the label and the error.
    ''' </summary>
    Private Sub txt_CME_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CME.Validating
        Try
            If txt_CME.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_CME.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_CME " & _
                          "FROM DBO.TBL_CME " & _
                          "WHERE CD_CME = " & txt_CME.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling with the marker set keeps an unknown nature code from leaving
                        ' the box.
                        e.Cancel = True
                    Else
                        lbl_CME.Text = .Fields("DS_CME").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_CME.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Gives frm_Nome the 17-character prefix with no suffix and opens frm_PesqCME for frm_CME.
    ''' Unlike the other search buttons, this handler has no Try block.
    ''' </summary>
    Private Sub btn_CME_Click(sender As Object, e As System.EventArgs) Handles btn_CME.Click
        frm_Nome = Mid(Me.Name, 1, 17)
        Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
    End Sub

    Private Sub txt_Classificacao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Classificacao.GotFocus
        ComFocus(Me, txt_Classificacao, "Código da Classificação do Material.", 0)
    End Sub

    Private Sub txt_Classificacao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Classificacao.LostFocus
        SemFocus(Me, txt_Classificacao, 1)
    End Sub

    Private Sub txt_Classificacao_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Classificacao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Classificacao_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Classificacao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup against TBL_MATERIAIS_CLASSIFICACAO, resolving to DS_CLASSIFICACAO. As with lots
    ''' and natures, there is no active-flag condition.
    ''' </summary>
    Private Sub txt_Classificacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Classificacao.Validating
        Try
            If txt_Classificacao.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Classificacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_CLASSIFICACAO " & _
                          "FROM DBO.TBL_MATERIAIS_CLASSIFICACAO " & _
                          "WHERE CD_CLASSIFICACAO = " & txt_Classificacao.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    ' Zero rows here means the code does not exist at all: the marker is set and
                    ' focus stays in the box.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Classificacao.Text = .Fields("DS_CLASSIFICACAO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_Classificacao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same frm_PesqPadrao as the brand button; only the table-form name and the frm_Nome
    ''' suffix differ. With a 17-character Name, frm_Nome becomes frm_Rel_Materiais_Classificacao.
    ''' </summary>
    Private Sub btn_Classificacao_Click(sender As Object, e As System.EventArgs) Handles btn_Classificacao.Click
        '-- Descrição: Chama tela de pesquisa

        Try
            'Chama tela pesquisa
            frm_Nome = Mid(Me.Name, 1, 17) & "_Classificacao"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Classificacao", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrPagina_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrPagina.GotFocus
        ' The last argument is 1 here and 0 for the lookup code boxes; ComFocus decides what that
        ' value selects.
        ComFocus(Me, txt_NrPagina, "Número da Página Inicial.", 1)
    End Sub

    Private Sub txt_NrPagina_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrPagina.LostFocus
        SemFocus(Me, txt_NrPagina, 1)
    End Sub

    Private Sub txt_NrPagina_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrPagina.KeyPress
        ' The page number gets the same keystroke filter as the code boxes, but no search key and
        ' no database lookup.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Servico_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Servico.GotFocus
        ComFocus(Me, txt_Servico, "Código do Serviço.", 0)
    End Sub

    Private Sub txt_Servico_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Servico.LostFocus
        SemFocus(Me, txt_Servico, 1)
    End Sub

    Private Sub txt_Servico_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Servico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The service box's search key calls btn_Produto_Click, so it opens whatever
                ' lookup that button opens rather than one of its own.
                btn_Produto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Servico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Servico.KeyPress
        ' Same Numeros keystroke filter as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
