' Lists an entity's supplier advance accounts that still carry a nonzero balance and hands the one
' the user ticks back to the settlement form that opened this search. Load runs Alinha_Header, and
' Shown loads images and settings and then runs Pesquisar. Pesquisar fills the grid from
' SEL_ENTIDADES_ADIANTAMENTOS, filtered by company, optionally by branch, and by cdEntidade.
' CellClick keeps at most one row ticked, and Selecionar copies that row into whichever caller the
' shared frm_Chamou names before closing. The caller must set cdEntidade and frm_Chamou before
' showing the form, and FormClosed clears both, along with frm_Nome.
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Public Class frm_PesqFinanceiro_Conta_Corrente_Adiantamento
    ''' <summary>
    ''' Entity whose advances are listed; VB stores it in the backing field _cdEntidade, which the
    ''' query text reads and FormClosed resets to 0.
    ''' </summary>
    Public Property cdEntidade As Integer
    ''' <summary>
    ''' Set by Alinha_Header to 1 when an access rule row exists for the user's group or user,
    ''' otherwise 0.
    ''' </summary>
    Dim Usa_Controle_Conta_Corrente As Byte
    Dim X_Exibir_Todas_Filiais As Boolean
    Dim txt_Relatorio As String
    Dim lbl_Relatorio As String
    Dim X_Pesquisa_Nome_Digitado As Boolean = False
    ''' <summary>
    ''' Takes the button and navigator icons from the main form's shared image list by position; an
    ''' index the list lacks throws and is reported through Trata_Erros like every other handler
    ''' here.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            '==================================================================================================
            Nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Shown fires after Load, so Alinha_Header has already run; the query starts only once the
    ''' form is visible and its saved settings are applied.
    ''' </summary>
    Private Sub frm_PesqFinanceiro_Conta_Corrente_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            'Aponta os Registros==============================================================================
            Call Carrega_Imagens()
            '==================================================================================
            Call Dicas_BarraMenu(Me, Nav_Bar)
            '==================================================================================
            Call Carrega_Configuracoes_Formulario(Me)
            '==================================================================================
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If
            Call Pesquisar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the balance query, fills a DataSet through Set_Data_Pesquisa, applies the user's
    ''' saved sort, and binds the result to the grid and navigator.
    ''' </summary>
    Private Sub Pesquisar()
        Try
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If
            Dim Dsql As String
            Dim ds As New DataSet
            Dim bs As New BindingSource
            ' The global flag decides whether the query keeps the current-branch filter; the
            ' second query drops only the CD_FILIAL condition and otherwise matches this one.
            If Not X_Exibir_Adiantamentos_Todas_Filiais Then
                ' X_SELECIONAR starts at 0 as the tick column. VL_SALDO is the absolute value of
                ' outflows minus inflows, with missing sums taken as 0: outflows 500 and inflows
                ' 800 give -300, shown as 300; no outflows and inflows 200 give 200. HAVING drops
                ' accounts whose difference is exactly 0 and keeps only supplier advances
                ' (X_ADTO_FORNECEDOR = 1) of the chosen entity.
                Dsql = "SELECT 0 AS X_SELECIONAR, CD_CONTA_CORRENTE_ENTRADA ,CD_FILIAL, DS_CONTA_CORRENTE_ENTRADA, " & vbNewLine & _
                       " CASE WHEN (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) < 0 " & vbNewLine & _
                       " THEN (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) * (-1) " & vbNewLine & _
                       " ELSE (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) " & vbNewLine & _
                       " END VL_SALDO " & vbNewLine & _
                       " FROM dbo.SEL_ENTIDADES_ADIANTAMENTOS " & vbNewLine & _
                       " WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ") " & _
                       " GROUP BY CD_CONTA_CORRENTE_ENTRADA,CD_FILIAL, CD_ENTIDADE, DS_CONTA_CORRENTE_ENTRADA, X_ADTO_FORNECEDOR " & _
                       "HAVING CD_ENTIDADE = " & _cdEntidade & " AND X_ADTO_FORNECEDOR = 1" & vbNewLine & _
                       " AND  (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) <>0 "
            Else
                Dsql = "SELECT 0 AS X_SELECIONAR, CD_CONTA_CORRENTE_ENTRADA , CD_FILIAL,DS_CONTA_CORRENTE_ENTRADA, " & vbNewLine & _
                       " CASE WHEN (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) < 0 " & vbNewLine & _
                       " THEN (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) * (-1) " & vbNewLine & _
                       " ELSE (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) " & vbNewLine & _
                       " END VL_SALDO " & vbNewLine & _
                       " FROM dbo.SEL_ENTIDADES_ADIANTAMENTOS " & vbNewLine & _
                       " WHERE (CD_EMPRESA = " & Codigo_Empresa & ") " & _
                       "GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_FILIAL, CD_ENTIDADE,DS_CONTA_CORRENTE_ENTRADA, X_ADTO_FORNECEDOR " & _
                       "HAVING CD_ENTIDADE = " & _cdEntidade & " AND X_ADTO_FORNECEDOR = 1" & vbNewLine & _
                       " AND  (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) <>0 "

            End If
            'Apresenta os Dados ===============================================================================
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            ' Lets the status text repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()
            '==================================================================================
            Call Loading_Inicia(False)
            ' The query result must land in a table named SEL_ENTIDADES_ADIANTAMENTOS, because the
            ' next lines look it up by that name; if it is absent, TableName throws on Nothing and
            ' the catch reports it.
            Call Set_Data_Pesquisa(Dsql, ds, "SEL_ENTIDADES_ADIANTAMENTOS", 0)
            bs.DataSource = ds
            bs.DataMember = ds.Tables("SEL_ENTIDADES_ADIANTAMENTOS").TableName
            '==================================================================================
            Call Ordenar_Dados_Configuracao_Usuario(bs)
            '==================================================================================
            Nav_Bar.BindingSource = bs
            ' Navigator and grid share one BindingSource, so both move through the same rows in
            ' the sorted order applied just above.
            dgv_Pesquisa.DataSource = bs
            '==================================================================================
            If dgv_Pesquisa.RowCount = 0 Then
                ' An empty result leaves the form open with an empty grid rather than closing it.
                MsgBox("Nenhum Registro Localizado." & vbCr & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If
            '==================================================================================
            Call Loading_Fim(False)
            '==================================================================================
            Dim Lsql As String = String.Empty
            ' Clears the query text once the grid is bound; the rows now live in the
            ' BindingSource.
            Dsql = String.Empty
            '==================================================================================
            st_Pesquisa.Text = "Pronto."
            '==================================================================================
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the ticked account into the caller named by frm_Chamou and then closes; with an empty
    ''' grid it exits without closing.
    ''' </summary>
    Private Sub Selecionar()
        Try
            Dim Linha As Integer = 0
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If
            st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            'Seleciona==============================================================================
            Select Case frm_Chamou
                ' Single settlement: the account field is blanked first, so if no row is ticked
                ' the caller ends with no account, though its description and balance fields keep
                ' their previous values.
                Case "frm_Financeiro_Baixa_Titulos_Baixa"
                    frm_Financeiro_Baixa_Titulos_Baixa.txt_Conta_Corrente.Text = ""
                    For Linha = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(Linha).Cells("X_SELECIONAR").Value = 1 Then
                            frm_Financeiro_Baixa_Titulos_Baixa.txt_Conta_Corrente.Text = dgv_Pesquisa.Rows(Linha).Cells("CD_CONTA_CORRENTE_ENTRADA").Value
                            frm_Financeiro_Baixa_Titulos_Baixa.lbl_Conta_Corrente.Text = dgv_Pesquisa.Rows(Linha).Cells("DS_CONTA_CORRENTE_ENTRADA").Value
                            ' Every ticked row overwrites these fields; CellClick keeps at most
                            ' one row ticked, so in practice the single ticked row wins.
                            frm_Financeiro_Baixa_Titulos_Baixa._vlSaldoContaAdiantamento = dgv_Pesquisa.Rows(Linha).Cells("VL_SALDO").Value

                            ' The amount received is capped at the title's open balance: advance
                            ' 300 against open 250 puts 250 in txt_VlRecebido, and advance 200
                            ' against open 250 puts 200. In both branches Valor_Saldo_Adto_Usado
                            ' gets the full advance balance.
                            If CDbl(dgv_Pesquisa.Rows(Linha).Cells("VL_SALDO").Value) > CDbl(frm_Financeiro_Baixa_Titulos_Baixa.ed_VlSaldo.Text) Then
                                frm_Financeiro_Baixa_Titulos_Baixa.txt_VlRecebido.Text = frm_Financeiro_Baixa_Titulos_Baixa.ed_VlSaldo.Text
                                frm_Financeiro_Baixa_Titulos_Baixa.Valor_Saldo_Adto_Usado = CDbl(dgv_Pesquisa.Rows(Linha).Cells("VL_SALDO").Value)
                            Else
                                frm_Financeiro_Baixa_Titulos_Baixa.txt_VlRecebido.Text = CDbl(dgv_Pesquisa.Rows(Linha).Cells("VL_SALDO").Value)
                                frm_Financeiro_Baixa_Titulos_Baixa.Valor_Saldo_Adto_Usado = CDbl(dgv_Pesquisa.Rows(Linha).Cells("VL_SALDO").Value)
                            End If
                        End If
                    Next
                ' Multiple settlement: the balance is added with +=, so any amount already held in
                ' the caller's _vlSaldoContaAdiantamento is kept and this one is added to it.
                Case "frm_Financeiro_Baixa_Titulos_Baixa_Multipla"
                    For Linha = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(Linha).Cells("X_SELECIONAR").Value = 1 Then
                            frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_Conta_Corrente_Baixa.Text = dgv_Pesquisa.Rows(Linha).Cells("CD_CONTA_CORRENTE_ENTRADA").Value
                            frm_Financeiro_Baixa_Titulos_Baixa_Multipla.lbl_Conta_Corrente_Baixa.Text = dgv_Pesquisa.Rows(Linha).Cells("DS_CONTA_CORRENTE_ENTRADA").Value
                            frm_Financeiro_Baixa_Titulos_Baixa_Multipla._vlSaldoContaAdiantamento += CDbl(dgv_Pesquisa.Rows(Linha).Cells("VL_SALDO").Value)
                            ' Forces the caller's advance option to item 1 and locks it, marking
                            ' the settlement as paid from the chosen advance account through
                            ' RealizaBaixaAdiantamento.
                            frm_Financeiro_Baixa_Titulos_Baixa_Multipla.cmb_Baixa_Adto_Cliente.SelectedIndex = 1
                            frm_Financeiro_Baixa_Titulos_Baixa_Multipla.cmb_Baixa_Adto_Cliente.Enabled = False
                            frm_Financeiro_Baixa_Titulos_Baixa_Multipla._cdContaAdiantamento = dgv_Pesquisa.Rows(Linha).Cells("CD_CONTA_CORRENTE_ENTRADA").Value
                            frm_Financeiro_Baixa_Titulos_Baixa_Multipla.RealizaBaixaAdiantamento = True
                        End If
                    Next

            End Select
            ' Closing triggers FormClosed, which clears frm_Chamou after the caller's fields are
            ' filled.
            Me.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Decides whether account-level access control applies: a numeric group code is checked
    ''' against the group rules table, and otherwise the user's own code is checked against the
    ''' per-user table.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            '==================================================================================
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            ' Lets the main form's status bar show the message before the count queries run.
            System.Windows.Forms.Application.DoEvents()
            '==================================================================================
            If IsNumeric(Cod_Grupo_Usuario) = True Then
                ' Any matching row, even one, turns the control on; zero rows turn it off.
                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_GRUPO = " & Cod_Grupo_Usuario) > 0 Then
                    '==============================================================================
                    Usa_Controle_Conta_Corrente = 1
                    '==================================================================================
                Else
                    '==================================================================================
                    Usa_Controle_Conta_Corrente = 0
                    '==================================================================================
                End If
            Else
                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                    '==============================================================================
                    Usa_Controle_Conta_Corrente = 1
                    '==================================================================================
                Else
                    '==================================================================================
                    Usa_Controle_Conta_Corrente = 0
                    '==================================================================================
                End If
                '==================================================================================

            End If
            '==================================================================================
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the shared caller globals and the entity so the next search form opened does not
    ''' inherit this caller or this entity.
    ''' </summary>
    Private Sub frm_PesqFinanceiro_Conta_Corrente_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            frm_Nome = String.Empty
            frm_Chamou = String.Empty
            _cdEntidade = 0
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Asc of the typed character is compared with Keys values; carriage return 13 and escape 27
    ''' match Keys.Enter and Keys.Escape.
    ''' </summary>
    Private Sub frm_PesqFinanceiro_Conta_Corrente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Select Case Asc(e.KeyChar)
                Case Keys.Enter
                    ' Marks Enter as handled so the keystroke goes no further.
                    e.Handled = True
                Case Keys.Escape
                    Me.Close()
                Case Else
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Runs the permission check on Load, before Shown starts the query.
    ''' </summary>
    Private Sub frm_PesqEmpresa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call Alinha_Header()
    End Sub
    ''' <summary>
    ''' Reruns the query when Enter is pressed in the text box this handler is attached to.
    ''' </summary>
    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs)
        Try
            If e.KeyCode = Keys.Enter Then
                Call Pesquisar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Confirms the ticked row; all of the copying happens in Selecionar.
    ''' </summary>
    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click
        Try
            '==================================================================================
            Call Selecionar()
            '==================================================================================
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the table information screen for the advances table and the view this form queries.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            '===================================================================================
            Call Informacao_Tabelas(Me, "TBL_ENTIDADES_ADIANTAMENTOS", "SEL_ENTIDADES_ADIANTAMENTOS")
            '===================================================================================
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Makes the tick column behave like a radio button: clicking it flips the clicked row between
    ''' 0 and 1 and sets every other row to 0, so at most one row is ticked. Clicks on headers
    ''' (index -1) or on other columns change nothing.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellClick
        Dim Linha As Integer
        Dim Linha_Atual As Integer
        '==================================================================================
        If dgv_Pesquisa.Rows.Count = 0 Then
            Exit Sub
        End If
        If e.ColumnIndex < 0 OrElse e.RowIndex < 0 Then
            Exit Sub
        End If
        If dgv_Pesquisa.CurrentRow.Cells(e.ColumnIndex).OwningColumn.Name = "X_SELECIONAR" Then
            Linha_Atual = 0
            ' Uses the grid's current row, which the click has just moved, as the row to flip.
            Linha_Atual = dgv_Pesquisa.CurrentRow.Index

            For Linha = 0 To dgv_Pesquisa.Rows.Count - 1
                If Linha = Linha_Atual Then
                    If dgv_Pesquisa.Rows(Linha).Cells("X_SELECIONAR").Value = 1 Then
                        dgv_Pesquisa.Rows(Linha).Cells("X_SELECIONAR").Value = 0
                    Else
                        dgv_Pesquisa.Rows(Linha).Cells("X_SELECIONAR").Value = 1
                    End If
                Else
                    dgv_Pesquisa.Rows(Linha).Cells("X_SELECIONAR").Value = 0
                End If
            Next
        End If
        '==================================================================================
    End Sub
End Class
