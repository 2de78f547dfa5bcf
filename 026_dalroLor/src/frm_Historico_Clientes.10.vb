' Part of a customer-history form. Double-clicking a row in any history grid reads a code from
' that row into the shared Codigo_Pesquisado, sets the shared frm_Nome to "CHAMOU_CADASTRO", and
' then opens the matching child form inside frm_Principal through CentraMDIFilho. The two shared
' values are written before the call, so the opened form finds this row's values already in place.
' The start and end date boxes validate each other: the start date seeds the end date, and the end
' date is checked against the start date. Tab and grid clicks reload the detail sub-tabs by
' caption. The branch field is looked up in the database, filtered by the shared Codigo_Empresa.
#Region "IMPORTs"

Imports System.ComponentModel
Imports nMivorio.Negocios.Principal
Imports dalroLor.BD
Imports dalroLor.BD.Conexao
Imports dalroLor.Entidades
Imports dalroLor.Funcoes
Imports dalroLor.My
Imports dalroLor.Procedures
Imports dalroLor.Variaveis

#End Region

Partial Public Class frm_Historico_Clientes
    Inherits System.Windows.Forms.Form

#Region "       CLIENTES - COMPLETOS"

#Region "   ... TRANS FERENCIAS"

    ''' <summary>
    ''' Opens the transfer record for the current row. The RowCount guard makes a double-click on an
    ''' empty grid do nothing.
    ''' </summary>
    Private Sub dgv_Tranferencias_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Tranferencias.DoubleClick
        Try
            If Me.dgv_Tranferencias.RowCount > 0 Then
                ' The code is read by position (column index 3), so reordering or inserting grid
                ' columns changes which value is passed on.
                Codigo_Pesquisado = Me.dgv_Tranferencias.CurrentRow.Cells(3).Value
                ' This shared marker and Codigo_Pesquisado must both be set before CentraMDIFilho
                ' runs, because the opened form starts after this line.
                frm_Nome = "CHAMOU_CADASTRO"
                ' frm_Principal is passed as the MDI parent. The transfer form is what appears for
                ' the chosen row.
                CentraMDIFilho(frm_Principal, frm_Financeiro_Conta_Corrente_Transferencias, 0)
            End If
        Catch ex As Exception
            ' Every handler here reports failures the same way: the exception text, a line with
            ' the current method name found through reflection, and this form's name go to
            ' Trata_Erros, so the exception never escapes the event.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "   ... FATURAMENTO"

    ''' <summary>
    ''' In WinForms a double-click is preceded by a Click, so dgv_Faturamento_Click has already
    ''' reloaded the detail tabs before the invoice form opens.
    ''' </summary>
    Private Sub dgv_Faturamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Faturamento.DoubleClick
        Try
            If Me.dgv_Faturamento.RowCount > 0 Then
                ' For the invoice grid the code sits at column index 2, unlike the services grid,
                ' which uses index 0.
                Codigo_Pesquisado = Me.dgv_Faturamento.CurrentRow.Cells(2).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Notas_Faturamento, 0)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This grid looks up its cell by the column name CD_ENTRADA_OP, so it keeps working if the
    ''' column order changes.
    ''' </summary>
    Private Sub dgv_Ordem_Producao_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Ordem_Producao.DoubleClick
        Try
            If Me.dgv_Ordem_Producao.RowCount > 0 Then
                Codigo_Pesquisado = Me.dgv_Ordem_Producao.CurrentRow.Cells("CD_ENTRADA_OP").Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Ordem_Producao, 0)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Service invoices open the same form as product invoices. Only the source column differs
    ''' (index 0).
    ''' </summary>
    Private Sub dgv_Faturamento_Servicos_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Faturamento_Servicos.DoubleClick
        Try
            If Me.dgv_Faturamento_Servicos.RowCount > 0 Then
                Codigo_Pesquisado = Me.dgv_Faturamento_Servicos.CurrentRow.Cells(0).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Notas_Faturamento, 0)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "   ... NOTAS EMITIDAS"

    ''' <summary>
    ''' Opens frm_Outras_Notas for the issued note under the cursor, with the code taken from column
    ''' index 2.
    ''' </summary>
    Private Sub dgv_NotasEmitidas_DoubleClick(sender As Object, e As EventArgs) Handles dgv_NotasEmitidas.DoubleClick
        Try
            If Me.dgv_NotasEmitidas.RowCount > 0 Then
                Codigo_Pesquisado = Me.dgv_NotasEmitidas.CurrentRow.Cells(2).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Outras_Notas, 0)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The services variant of the issued-notes grid reads column 0 and opens the same form as the
    ''' products grid.
    ''' </summary>
    Private Sub dgv_NotasEmitidas_Servicos_DoubleClick(sender As Object, e As EventArgs) Handles dgv_NotasEmitidas_Servicos.DoubleClick
        Try
            If Me.dgv_NotasEmitidas_Servicos.RowCount > 0 Then
                Codigo_Pesquisado = Me.dgv_NotasEmitidas_Servicos.CurrentRow.Cells(0).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Outras_Notas, 0)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "   ... ORÇAMENTOS"

    ''' <summary>
    ''' Quotes grid: column index 2 holds the code handed to frm_Orcamentos.
    ''' </summary>
    Private Sub dgv_Orcamentos_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Orcamentos.DoubleClick
        Try
            If Me.dgv_Orcamentos.RowCount > 0 Then
                Codigo_Pesquisado = Me.dgv_Orcamentos.CurrentRow.Cells(2).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Orcamentos, 0)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Service quotes also open frm_Orcamentos, with the code taken from column 0.
    ''' </summary>
    Private Sub dgv_Orcamentos_Servicos_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Orcamentos_Servicos.DoubleClick
        Try
            If Me.dgv_Orcamentos_Servicos.RowCount > 0 Then
                Codigo_Pesquisado = Me.dgv_Orcamentos_Servicos.CurrentRow.Cells(0).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Orcamentos, 0)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "   ... PEDIDOS"

    ''' <summary>
    ''' Orders grid: column index 2 feeds frm_Pedidos. A single click on this grid reloads the order
    ''' detail tabs before this runs.
    ''' </summary>
    Private Sub dgv_Pedidos_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pedidos.DoubleClick
        Try
            If Me.dgv_Pedidos.RowCount > 0 Then
                Codigo_Pesquisado = Me.dgv_Pedidos.CurrentRow.Cells(2).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Pedidos, 0)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "   ... REQUISICAO"

    ''' <summary>
    ''' Requisitions grid: column index 2 feeds frm_Requisicao.
    ''' </summary>
    Private Sub dgv_Requisicao_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Requisicao.DoubleClick
        Try
            If Me.dgv_Requisicao.RowCount > 0 Then
                Codigo_Pesquisado = Me.dgv_Requisicao.CurrentRow.Cells(2).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Requisicao, 0)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Service requisitions reuse frm_Requisicao, with the code taken from column 0.
    ''' </summary>
    Private Sub dgv_Requisicao_Servicos_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Requisicao_Servicos.DoubleClick
        Try
            If Me.dgv_Requisicao_Servicos.RowCount > 0 Then
                Codigo_Pesquisado = Me.dgv_Requisicao_Servicos.CurrentRow.Cells(0).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Requisicao, 0)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "   ... ORDEM DE SERVIÇO"

    ''' <summary>
    ''' Service-order grid: column index 2 feeds frm_Ordem_Servico.
    ''' </summary>
    Private Sub dgv_Ordem_Servico_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Ordem_Servico.DoubleClick
        Try
            If Me.dgv_Ordem_Servico.RowCount > 0 Then
                Codigo_Pesquisado = Me.dgv_Ordem_Servico.CurrentRow.Cells(2).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Ordem_Servico, 0)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The services sub-grid of service orders reads column 0 and opens the same form.
    ''' </summary>
    Private Sub dgv_Ordem_Servico_Servicos_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Ordem_Servico_Servicos.DoubleClick
        Try
            If Me.dgv_Ordem_Servico_Servicos.RowCount > 0 Then
                Codigo_Pesquisado = Me.dgv_Ordem_Servico_Servicos.CurrentRow.Cells(0).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Ordem_Servico, 0)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "   ... CADASTRO DO CLIENTE - SERASA PEFIN"

    ''' <summary>
    ''' The PEFIN occurrence code is read by the column name CD_PEFIN, so column order does not
    ''' matter here.
    ''' </summary>
    Private Sub dgv_Serasa_Pefin_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Serasa_Pefin.DoubleClick
        Try
            If Me.dgv_Serasa_Pefin.RowCount > 0 Then
                Codigo_Pesquisado = Me.dgv_Serasa_Pefin.CurrentRow.Cells("CD_PEFIN").Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Financeiro_PEFIN_Ocorrencias, 0)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "   ... CADASTRO DO CLIENTE - CONTRATOS"

    ''' <summary>
    ''' The contract code is read by the column name CD_CONTRATO and opened in frm_Contratos_Gestao.
    ''' </summary>
    Private Sub dgv_Contratos_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Contratos.DoubleClick
        Try
            If Me.dgv_Contratos.RowCount > 0 Then
                Codigo_Pesquisado = Me.dgv_Contratos.CurrentRow.Cells("CD_CONTRATO").Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Contratos_Gestao, 0)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "   INICIAL - FINAL"

    Private Sub txt_DtInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.GotFocus
        ' The date fields pass 0 as the last ComFocus argument, while the branch field passes 1.
        Call ComFocus(Me, Me.txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.LostFocus
        Call SemFocus(Me, Me.txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' Each typed character code goes through Numeros, and whatever code it returns replaces
        ' the key, so this function decides what can be typed in the date box.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A non-blank start date must pass Format_Data or focus is held. A valid start date overwrites
    ''' the end date, and a blank start date blanks it.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            If Trim(Me.txt_DtInicial.Text) <> "" Then
                If Format_Data(Me.txt_DtInicial, Me.txt_DtInicial.Text) = False Then
                    ' Cancelling keeps focus in the start box. The Exit Sub also leaves the end
                    ' date and the error icons untouched.
                    e.Cancel = True
                    Exit Sub
                End If
                ' Copying the start date makes a one-day range by default. For example, entering
                ' 10/05/2014 sets both boxes to 10/05/2014 until the user edits the end date.
                Me.txt_DtFinal.Text = Me.txt_DtInicial.Text
            Else   ' ... data inicial ... em branco
                Me.txt_DtFinal.Text = ""
            End If

            ' Both error icons are cleared, including an earlier "Data Final deve ser Maior"
            ' message, because the end date now equals the start date or is blank.
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.GotFocus
        Call ComFocus(Me, Me.txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.LostFocus
        Call SemFocus(Me, Me.txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validates the end date only when it is non-blank. A blank end date falls back to the start
    ''' date instead.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            If Trim(Me.txt_DtFinal.Text) <> "" Then
                If Format_Data(Me.txt_DtFinal, Me.txt_DtFinal.Text) = False Then
                    ' A rejected format holds focus in the end box and skips the range check.
                    e.Cancel = True
                    Exit Sub
                End If

                ' IsDate on the start box guards its CDate. The end box's CDate relies on
                ' Format_Data having accepted the text. For example, start 10/05/2014 and end
                ' 01/05/2014 shows the error icon. e.Cancel stays False, so focus may still move
                ' on.
                If IsDate(Me.txt_DtInicial.Text) AndAlso CDate(Me.txt_DtFinal.Text) < CDate(Me.txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    ' A valid range, or a start date that is not a date, clears both icons.
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' A blank end box is never a date, so it always takes the start box's text. If
                ' both are blank, both stay blank.
                If IsDate(Me.txt_DtFinal.Text) = False Then
                    Me.txt_DtFinal.Text = Me.txt_DtInicial.Text
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#End Region

#Region "   ABAS DE FATURAMENTO - PEDIDOS - CUPOM"

    ' ... mostra os itens, parcelas ... do doc que está posicionado !

    Private Sub Get_Detalhes_Faturamento()

        ' The detail loader is chosen by the exact caption of the selected sub-tab. A caption
        ' matching none of the cases loads nothing.
        Dim sAba = tab_Faturamento_Principal.SelectedTab.Text

        Select Case sAba

            ' Each case calls one loader that fills the matching sub-tab for the invoice currently
            ' positioned in the grid.
            Case "Produtos"

                Call Notas_Faturamento_Principal_Itens()

            Case "Serviços"

                Call Notas_Faturamento_Principal_Servicos()

            Case "Parcelas"

                Call Notas_Faturamento_Parcelas()

        End Select

    End Sub

    Private Sub Get_Detalhes_Pedidos()

        ' Same caption dispatch as for invoices, but for the orders grid and its Produtos,
        ' Serviços and Parcelas sub-tabs.
        Dim sAba = tab_Pedidos_Principal.SelectedTab.Text

        Select Case sAba

            Case "Produtos"

                Call Pedidos_Principal_Itens()

            Case "Serviços"

                Call Pedidos_Principal_Servicos()

            Case "Parcelas"

                Call Pedidos_Parcelas()

        End Select

    End Sub

    Private Sub Get_Detalhes_PDV_Cupom()

        ' The receipt (cupom) tab has only two detail captions: Produtos and Pagamentos.
        Dim sAba_Cupom = Tab_PDV_Cupom.SelectedTab.Text

        Select Case sAba_Cupom

            Case "Produtos"

                Call PDV_Me_Itens()

            Case "Pagamentos"

                ' The Pagamentos caption loads through PDV_Parcelas.
                Call PDV_Parcelas()

        End Select

    End Sub

    ''' <summary>
    ''' Clicking the tab strip reloads whichever sub-tab is now selected for the current invoice.
    ''' </summary>
    Private Sub tab_Faturamento_Principal_Click(sender As Object, e As EventArgs) Handles tab_Faturamento_Principal.Click
        ' ... selecionou uma aba recarrega ...
        Call Get_Detalhes_Faturamento()
    End Sub

    ''' <summary>
    ''' Same reload behaviour for the orders sub-tabs.
    ''' </summary>
    Private Sub tab_Pedidos_Principal_Click(sender As Object, e As EventArgs) Handles tab_Pedidos_Principal.Click
        ' ... selecionou uma aba recarrega ...
        Call Get_Detalhes_Pedidos()
    End Sub

    ''' <summary>
    ''' Same reload behaviour for the receipt sub-tabs.
    ''' </summary>
    Private Sub tab_PDV_Cupom_Click(sender As Object, e As EventArgs) Handles Tab_PDV_Cupom.Click
        ' ... selecionou uma aba recarrega ...
        Call Get_Detalhes_PDV_Cupom()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on each click of the main history tab strip. It sets which filter panels are visible
    ''' for the selected tab, toggles the quote-type controls, reformats the fields, and may send
    ''' the search key.
    ''' </summary>
    Private Sub tab_Principal_Click(sender As Object, e As EventArgs) Handles tab_Historicos.Click

        Try

            ' ... 02/04/2014 ... atualiza os totais da aba 
            Select Case Me.tab_Historicos.SelectedTab.Text

                ' Only the receivable and payable tabs show the title-status panel. All five
                ' selection totals are reset to 0, so figures from a previous selection are not
                ' left on screen.
                Case "Contas a Receber", "Contas a Pagar" ' ... + ok, recolhido

                    Me.pnl_Status_Titulos.Visible = True
                    Me.pnl_Tipo_Documento.Visible = False
                    Me.lbl_VlSaldo_Selecionado.Text = 0
                    Me.lbl_VlJuros_Selecionado.Text = 0
                    Me.lbl_VlMulta_Selecionado.Text = 0
                    Me.lbl_VlSaldo_Total_Selecionado.Text = 0
                    Me.lbl_VlBaixado.Text = 0

                ' On Produtos the document-type panel depends on the inner tab_Produtos sub-tab,
                ' and appears only when that sub-tab is "Outras Notas".
                Case "Produtos"

                    ' 11/02/2015 ... se for outras notas por sub-aba  
                    Select Case Me.tab_Produtos.SelectedTab.Text
                        Case "Outras Notas"
                            Me.pnl_Tipo_Documento.Visible = True
                        Case Else
                            Me.pnl_Tipo_Documento.Visible = False
                    End Select

                    Me.pnl_Status_Titulos.Visible = False

                ' The top-level "Outras Notas" tab always shows the document-type panel and hides
                ' the status panel.
                Case "Outras Notas"

                    Me.pnl_Tipo_Documento.Visible = True
                    Me.pnl_Status_Titulos.Visible = False

                ' Any other caption hides both panels.
                Case Else

                    Me.pnl_Status_Titulos.Visible = False
                    Me.pnl_Tipo_Documento.Visible = False

            End Select

            ' ... mostra tipo orçamento ...
            Select Case Me.tab_Historicos.SelectedTab.Text

                ' This second Select runs after the first one, so its panel settings win.
                ' MostrarTipoOrcamento receives True only for the Orçamentos tab and False for
                ' every other tab.
                Case "Orçamentos"

                    Call MostrarTipoOrcamento(True)
                    Me.pnl_Status_Titulos.Visible = False
                    Me.pnl_Tipo_Documento.Visible = False

                Case Else

                    Call MostrarTipoOrcamento(False)

            End Select

            ' Called after the panel visibility is settled, on every tab change.
            Call Formata_Campos()

            ' When X_Abrir_Pesquisa is set, the key text from Busca_Descricao_Tecla(Cd_Pesquisar)
            ' is wrapped in braces for SendKeys. For example, a returned "F5" becomes "{F5}" and
            ' is sent to the active window.
            If X_Abrir_Pesquisa = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#Region "    EMPRESA - FILIAL"

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        ' Shows the prompt "Código da Filial." when the branch box gets focus.
        Call ComFocus(Me, Me.txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, Me.txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' The branch box filters keys with NumerosP, a different function from the date boxes'
        ' Numeros.
        e.KeyChar = ChrW(NumerosP(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq opens the branch search exactly as the button does.
    ''' The KeyEventArgs is passed on as a plain EventArgs.
    ''' </summary>
    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the typed branch code into its description for the current company. An unknown
    ''' numeric code holds focus; non-numeric text clears the description.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating

        Try

            ' Text equal to txt_DescCampo is skipped entirely, with no lookup and no clearing.
            If Me.txt_Filial.Text = txt_DescCampo Then Exit Sub

            ' Only text that IsNumeric accepts reaches the query, where it is joined into the SQL.
            ' Blank or other text takes the Else branch.
            If IsNumeric(Me.txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                ' DoEvents lets the status-bar message paint before the query blocks the UI
                ' thread.
                Application.DoEvents()
                Dim RsFilial As New ADODB.Recordset
                Dim strSQL_Empresa As String
                With RsFilial
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO's RecordCount reliable. Server-side forward
                    ' cursors can report -1, which would break the zero-row test below.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Both the branch code and Codigo_Empresa filter the lookup, so the same
                    ' branch number under another company is not found.
                    strSQL_Empresa = "SELECT DS_FILIAL " &
                    "FROM DBO.TBL_EMPRESAS_FILIAIS " &
                    "WHERE CD_FILIAL = " & Me.txt_Filial.Text &
                    " AND CD_EMPRESA = " & Codigo_Empresa
                    ' The method and form names passed in identify the caller for Abrir_RecordSet.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsFilial, strSQL_Empresa)
                    strSQL_Empresa = String.Empty
                    ' With no match, the error icon is set and e.Cancel holds focus. lbl_Filial
                    ' keeps whatever text it had before.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first returned row's DS_FILIAL is used.
                        Me.lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed on both branches before the reference is released.
                    .Close()
                End With
                RsFilial = Nothing
            Else
                ' Non-numeric or blank input clears the description and any earlier "Nenhuma
                ' Filial" error.
                Me.lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            ' Before the search window opens, frm_Nome is set to this form's name rather than
            ' "CHAMOU_CADASTRO".
            frm_Nome = Me.Name
            ' Opens frm_PesqFilial with the key "frm_Filial". Both False flags are passed as they
            ' stand.
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " ABAS PRINCIPAIS DE TODAS MOVIMENTAÇÕES - EVENTOS "

    ' ... 03/05/2014 ...
    Private Sub dgv_Faturamento_Click(sender As Object, e As EventArgs) Handles dgv_Faturamento.Click

        ' Clicking an invoice row reloads its items, services or installments, depending on the
        ' sub-tab that is open.
        Call Get_Detalhes_Faturamento()

    End Sub

    ' ... 03/05/2014 ...
    Private Sub dgv_Pedidos_Click(sender As Object, e As EventArgs) Handles dgv_Pedidos.Click

        ' Clicking an order row reloads the order detail shown in the selected sub-tab.
        Call Get_Detalhes_Pedidos()

    End Sub

    ' ... 17/05/2014 ...
    Private Sub dgv_PDV_Click(sender As Object, e As EventArgs) Handles dgv_PDV.Click

        ' Clicking a receipt row reloads its products or payments, depending on the selected
        ' receipt sub-tab.
        Call Get_Detalhes_PDV_Cupom()

    End Sub

#End Region

End Class
