' Handles the warehouse and accounting-table code fields of the requisition items form, along with
' its item deletion buttons. Each Validating handler looks up the typed numeric code with an ADODB
' recordset on CnBanco. It fills the matching description label, sets or clears the error icon on
' frm_Principal.ErrorProvider, and cancels validation when no row matches. The search and deletion
' buttons write Variaveis.frm_Nome before they open another form, so that shared value must be set
' first.
Imports Mivorio.ViaCep
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos

Partial Public Class frm_Requisicao_Itens
    Inherits System.Windows.Forms.Form

    Private Sub txt_Almoxarifado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        ' The key's character code goes through Numeros and is replaced by the returned code, so
        ' Numeros decides which character actually reaches the text box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Almoxarifado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Almoxarifado.LostFocus
        SemFocus(Me, txt_Almoxarifado, 1)
    End Sub

    ''' <summary>
    ''' There are three outcomes. Empty text shows an error without cancelling, numeric text is
    ''' looked up, and any other text just clears the label and the error.
    ''' </summary>
    Private Sub txt_Almoxarifado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Almoxarifado.Validating
        Dim rsn As ADODB.Recordset = Nothing
        Try
            ' The required-field error is shown but e.Cancel stays False, so focus can still leave
            ' the field.
            If txt_Almoxarifado.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Almoxarifado.Text = ""
                Exit Sub
            End If

            ' When the text equals Variaveis.txt_DescCampo, no lookup runs and the label and error
            ' icon keep their current state.
            If txt_Almoxarifado.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Almoxarifado.Text) = True Then

                ' DoEvents lets the status bar repaint before the blocking query runs.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                Application.DoEvents()
                rsn = New ADODB.Recordset
                Dim sSQL_Busca As String = ""

                With rsn
                    .ActiveConnection = CnBanco
                    ' With a client-side cursor, ADO gives a real RecordCount, which the zero-row
                    ' test below depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The query is scoped to the current company and branch, and the code is placed
                ' into it as a bare number. For example, "7" gives "WHERE CD_ALMOXARIFADO = 7".
                sSQL_Busca = "SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO " &
                             "WHERE CD_ALMOXARIFADO = " & txt_Almoxarifado.Text & " " &
                             "AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") " &
                             "AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rsn, sSQL_Busca)

                sSQL_Busca = String.Empty

                ' When no row matches, e.Cancel keeps focus in the field. Here the label keeps
                ' whatever text it had before.
                If rsn.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Almoxarifado.Text = rsn.Fields("DS_ALMOXARIFADO").Value
                    ' Passing an empty message clears the error icon set by an earlier failed
                    ' check.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' On the normal path rsn is already Nothing when Finally runs. If an exception
                ' occurs first, Fechar_Recordset receives the recordset that is still set.
                rsn.Close()
                rsn = Nothing
            Else
                lbl_Almoxarifado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            Fechar_Recordset(rsn)
        End Try
    End Sub

    Private Sub btn_Almoxarifado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Almoxarifado.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Almoxarifado"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Item_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir_Item.Click
        Try
            ' The button sends the key configured in Variaveis.Cd_Excluir, wrapped in braces as
            ' SendKeys expects. Whatever code handles that key then does the work.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The steps must run in this order. The deletion form runs first, then the grid and current
    ''' item are reloaded. After that, the stored procedure recalculates totals before
    ''' Carrega_Totais_Itens reads them, and Novo(2) comes last.
    ''' </summary>
    Private Sub btn_Excluir_Multiplos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir_Multiplos.Click
        Try

            Variaveis.frm_Nome = Me.Name

            Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)

            Carrega_Grid_Itens()

            Atualiza_Item()

            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
            Application.DoEvents()

            ' The requisition code comes from frm_Requisicao.lbl_Cod. For example, "125" executes
            ' "SP_TOTAL_REQUISICAO 125".
            CnBanco.Execute("SP_TOTAL_REQUISICAO " & frm_Requisicao.lbl_Cod.Text)

            Carrega_Totais_Itens()

            Novo(2)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_TabelaContabil_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_TabelaContabil.Validating
        Dim rsn As ADODB.Recordset = Nothing
        Try

            ' This field has no empty check. Empty text is not numeric, so it falls to the branch
            ' that clears the label and the error without cancelling.
            If txt_TabelaContabil.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_TabelaContabil.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                Application.DoEvents()
                rsn = New ADODB.Recordset
                Dim sSQL_Busca As String

                With rsn
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Only tables with NR_METODO_USO_MULTIPLA_CONTABILIZACAO equal to 0 or 1 are
                ' accepted. A table also qualifies when its CD_EMPRESA matches the current company
                ' or is NULL.
                sSQL_Busca = String.Format("SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL " &
                                           "WHERE CD_TABELA_CONTABIL = {0} " &
                                           "AND (NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 0 OR NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 1) " &
                                           "AND (CD_EMPRESA = {1} OR CD_EMPRESA IS NULL)", txt_TabelaContabil.Text, Variaveis.Codigo_Empresa)

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rsn, sSQL_Busca)

                sSQL_Busca = String.Empty

                If rsn.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Unlike the warehouse check, a failed lookup here also clears the description
                    ' label.
                    e.Cancel = True
                    lbl_TabelaContabil.Text = ""
                Else
                    lbl_TabelaContabil.Text = rsn.Fields("DS_TABELA_CONTABIL").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)
                End If

                rsn.Close()
                rsn = Nothing
            Else
                lbl_TabelaContabil.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            Fechar_Recordset(rsn)
        End Try
    End Sub

    Private Sub txt_TabelaContabil_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_TabelaContabil.KeyDown
        Try
            'PRESSIONOU A TECLA DE CHAMAR PESQUISA
            If CInt(e.KeyCode) = Variaveis.Cd_Campo_Pesq Then
                btn_TabelaContabil_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_TabelaContabil_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TabelaContabil.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_TabelaContabil_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_TabelaContabil.LostFocus
        SemFocus(Me, txt_TabelaContabil, 1)
    End Sub

    Private Sub txt_TabelaContabil_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_TabelaContabil.GotFocus
        ComFocus(Me, txt_TabelaContabil, "Tabela Contábil.", 1)
    End Sub

    Private Sub btn_TabelaContabil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_TabelaContabil.Click
        Try

            ' The suffix "_Tabela_Contabil" is written to shared state before the search opens.
            ' The second argument is the literal "frm_Notas_Faturamento", whereas the warehouse
            ' search passes an empty string.
            Variaveis.frm_Nome = Me.Name & "_Tabela_Contabil"
            Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Notas_Faturamento", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
