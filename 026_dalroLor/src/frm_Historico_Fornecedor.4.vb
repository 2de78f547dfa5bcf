' Builds and runs the supplier history searches behind a tabbed form, and wires up the filter
' fields and buttons that feed them. The search key, whether pressed, sent by the Pesquisar button
' or sent automatically when the form is shown, reaches the KeyDown handler. That handler picks a
' query routine from the selected tab's caption. Each routine reads the shared filter boxes
' (filial, entidade, date range) and binds its results to a grid. Load reads settings first, Shown
' fills default filters next and may then fire the search, and the field Validating handlers keep
' the entity name and date pair consistent between searches.
Imports Mivorio.Empresarial.Design.ViewModels
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial
Partial Public Class frm_Historico_Fornecedor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the "Ordens de Compra" grid by building a WHERE clause from the filter boxes and
    ''' querying SEL_COMPRAS_ORDEM_COMPRA; any failure, including a bad filial entry, goes to
    ''' Trata_Erros and the grid keeps whatever binding it had.
    ''' </summary>
    Private Sub Get_Ordem_Compra()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Notas de Compra."
            Application.DoEvents()
            ' The always-true base condition lets every optional filter below be appended with a
            ' leading AND, and it also keeps orders with a non-positive code out of the results.
            Dim Comando As String = "(CD_ORDEM_COMPRA > 0)"
            ' The test is on Codigo_Usuario, but the clause that is added restricts rows to the
            ' company in Codigo_Empresa.
            If Codigo_Usuario <> 0 Then
                Comando = Comando + " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            End If
            ' txt_Filial may hold several filial codes separated by ";". For example "1; 03"
            ' becomes "(CD_FILIAL = 1 OR CD_FILIAL = 3)", because CLng normalises each part. An
            ' empty or non-numeric part, as left by a trailing ";", makes CLng throw, so the
            ' search stops in the Catch.
            If Trim(txt_Filial.Text) <> "" Then
                Dim Filiais As New List(Of String)
                For Each Filial As String In Split(txt_Filial.Text, ";")
                    Filiais.Add(CLng(Trim(Filial)).ToString())
                Next
                Comando = Comando + " AND (CD_FILIAL = " & String.Join(" OR CD_FILIAL = ", Filiais) & ")"
            End If
            ' The entity filter is added only when the box holds a number; otherwise orders for
            ' every entity are returned.
            If IsNumeric(txt_Entidade.Text) Then
                Comando = Comando & " AND (CD_ENTIDADE =" & txt_Entidade.Text & ")"
            End If
            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                ' DT_CADASTRO is cut to its date with style 23 (yyyy-mm-dd) and compared as text
                ' against yyyy-MM-dd bounds. This ordering works because both sides use the same
                ' zero-padded layout. Time of day is ignored, so both end days are included. Both
                ' dates must be valid for the date filter to apply.
                Comando = Comando & " AND (CONVERT(VARCHAR, DT_CADASTRO, 23) BETWEEN CONVERT(VARCHAR, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(VARCHAR, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If
            Dim TbGrid As ADODB.Recordset = New ADODB.Recordset
            Dim Tabela As String
            Loading_Inicia(False)
            ' The dataset is cleared first so rows from a previous search do not stay mixed with
            ' the new results.
            Ds_Ordem_Producao.Clear()
            ' The table name passed here must match the name used for DataMember below, since the
            ' binding looks the table up by that text.
            Set_Data_Pesquisa("SELECT CD_EMPRESA, CD_FILIAL, CD_ORDEM_COMPRA, DT_CADASTRO AS DT_EMISSAO, CD_ENTIDADE, DS_ENTIDADE, DS_CARTEIRA, DS_FORMA_PAGAMENTO FROM DBO.SEL_COMPRAS_ORDEM_COMPRA WHERE " &
                 "(" & Comando & ")", Ds_Ordem_Producao, "SEL_COMPRAS_ORDEM_COMPRA", 0)
            ' The navigator and the grid share one BindingSource, so moving through records in
            ' nav_Bar moves the grid's current row as well.
            Bs_Ordem_Producao.DataSource = Ds_Ordem_Producao
            Bs_Ordem_Producao.DataMember = Ds_Ordem_Producao.Tables("SEL_COMPRAS_ORDEM_COMPRA").TableName
            nav_Bar.BindingSource = Bs_Ordem_Producao
            dgv_Ordem_Compra.DataSource = Bs_Ordem_Producao
            Loading_Fim(False)
            Tabela = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turns off AutoGenerateColumns on all nine history grids so only their designer-defined
    ''' columns appear. Load calls it before any search binds data, and the double-click handlers
    ''' read cells by fixed column index, which relies on this.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Contas_AReceber.AutoGenerateColumns = False
            dgv_Contas_APagar.AutoGenerateColumns = False
            dgv_Compras.AutoGenerateColumns = False
            dgv_NotasEmitidas.AutoGenerateColumns = False
            dgv_Produtos.AutoGenerateColumns = False
            dgv_Servicos.AutoGenerateColumns = False
            dgv_Cotacoes.AutoGenerateColumns = False
            dgv_Solicitacoes.AutoGenerateColumns = False
            dgv_Ordem_Compra.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only posts a waiting message, lets the status bar repaint through DoEvents, and sets it back
    ''' to "Pronto."
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the form's function keys, acting only when Shift is not held. The
    ''' search key runs the routine whose tab caption matches exactly, and a caption not listed here
    ''' does nothing. The Pesquisar and Sair buttons and the automatic search in Shown all work by
    ''' sending these same keys.
    ''' </summary>
    Private Sub frm_Historico_Fornecedor_Financeiros_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                ' Handled is left False in each branch, so the key still passes on to the focused
                ' control.
                e.Handled = False
                Select Case tab_Historicos.SelectedTab.Text
                    Case "Contas a Receber"
                        Contas_AReceber()
                    Case "Contas a Pagar"
                        Contas_APagar()
                    Case "Compras"
                        Notas_Compras()
                    Case "Notas Emitidas"
                        Notas_Emitidas()
                    Case "Produtos"
                        Produtos_Ultima_Venda()
                    Case "Solicitações"
                        Get_Solicitacao()
                    Case "Cotações"
                        Get_Cotacao()
                    Case "Ordens de Compra"
                        Get_Ordem_Compra()
                    Case "Transferências"
                        Transferencias()
                    Case "Adiantamentos"
                        Adiantamentos()
                End Select
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "", "")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press on the form goes through Enter_Tab.
    ''' </summary>
    Private Sub frm_Historico_Fornecedor_Financeiros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the setup in this fixed order: permissions, menu tips, grid columns, images and saved
    ''' form configuration. It then reads the auto-search flag from the first row of the financial
    ''' settings.
    ''' </summary>
    Private Sub frm_Historico_Fornecedor_Financeiros_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, nav_Bar)
            Alinha_Header()
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            Dim Ds_Configuracoes As DataSet = New DataSet
            Ds_Configuracoes = Get_Configuracoes_Financeiras()
            ' When the settings come back with no table or no row, X_Abrir_Pesquisa keeps its
            ' prior value.
            If Ds_Configuracoes.Tables.Count > 0 Then
                If Ds_Configuracoes.Tables(0).Rows.Count > 0 Then
                    X_Abrir_Pesquisa = Ds_Configuracoes.Tables(0).Rows(0).Item("X_PESQUISAR_DADOS_HISTORICO_FORNECEDOR").ToString()
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after Load, so the settings are already read. It fills the default filters and only
    ''' then queues the search key, so an automatic search sees the entity and filial defaults.
    ''' </summary>
    Private Sub frm_Historico_Fornecedor_Financeiros_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Carrega_Configuracoes_Formulario(Me)
            ' When this form was opened from frm_Fornecedor, that form's code and name become the
            ' entity filter.
            Select Case frm_Chamou
                Case "frm_Fornecedor"
                    txt_Entidade.Text = frm_Fornecedor.lbl_Cod.Text
                    lbl_Entidade.Text = frm_Fornecedor.txt_Entidade.Text
            End Select

            ' Starts with a single filial code. The name lookup runs only when that code is
            ' numeric, and it is scoped to the current company.
            txt_Filial.Text = Codigo_Filial
            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Filial."
                Application.DoEvents()
                lbl_Filial.Text = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
            End If

            ' SendKeys queues the key, so the search runs through the KeyDown handler once the
            ' form is processing input, not inside Shown.
            If X_Abrir_Pesquisa = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#Region "Trata txt Fornecedor"
    Private Sub txt_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade.GotFocus
        ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade.LostFocus
        SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Each typed character is replaced by what NumerosP returns for its code; date fields use
        ' Numeros instead.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the same entity search as the button beside the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a typed entity code against TBL_ENTIDADES. An unknown code shows an error icon and
    ''' cancels validation, so focus stays in the box. A known code shows its name and clears the
    ''' icon. Text that is not numeric, including empty text, clears both and lets focus leave.
    ''' </summary>
    Private Sub txt_Entidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            ' Text equal to txt_DescCampo is skipped without any lookup or error change.
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim TbGeral As ADODB.Recordset = New ADODB.Recordset
                Dim Comando As String
                ' A client-side cursor is set before opening, and the RecordCount test below
                ' depends on the recordset having it.
                With TbGeral
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Comando = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text
                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbGeral, Comando)
                Comando = String.Empty
                Try
                    If TbGeral.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = TbGeral.Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Finally
                    Fechar_Recordset(TbGeral) : TbGeral = Nothing
                End Try
            Else
                lbl_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(sender As Object, e As EventArgs) Handles btn_Entidade.Click
        Try
            ' frm_Nome is set to this form's name before Centra_Pesquisa opens frm_PesqEntidades.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only records in frm_Chamou which accounts tab was active, using this form's name plus a
    ''' suffix; on any other tab the click changes nothing.
    ''' </summary>
    Private Sub btn_Baixar_Click(sender As Object, e As EventArgs) Handles btn_Baixar.Click
        Try
            Select Case tab_Historicos.SelectedTab.Text
                Case "Contas a Receber"
                    frm_Chamou = Me.Name & "_Contas_AReceber"
                Case "Contas a Pagar"
                    frm_Chamou = Me.Name & "_Contas_APagar"
                Case "Transferências"
                    frm_Chamou = Me.Name & "_Transferencia"
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the search key instead of calling a routine directly, so the button follows the same
    ''' tab dispatch as the keyboard.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try
            ' Hands the whole form to Type_Cast.
            Type_Cast(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' This and the three other filter handlers below rerun the active accounts query, but only
    ''' when the receivable or payable tab is selected; on other tabs the click is ignored.
    ''' </summary>
    Private Sub X_AVencer_Click(sender As Object, e As EventArgs) Handles X_AVencer.Click
        Select Case tab_Historicos.SelectedTab.Text
            Case "Contas a Receber"
                Contas_AReceber()
            Case "Contas a Pagar"
                Contas_APagar()
        End Select
    End Sub

    Private Sub X_Vencidos_Click(sender As Object, e As EventArgs) Handles X_Vencidos.Click
        Select Case tab_Historicos.SelectedTab.Text
            Case "Contas a Receber"
                Contas_AReceber()
            Case "Contas a Pagar"
                Contas_APagar()
        End Select
    End Sub

    Private Sub X_Baixados_Click(sender As Object, e As EventArgs) Handles X_Baixados.Click
        Select Case tab_Historicos.SelectedTab.Text
            Case "Contas a Receber"
                Contas_AReceber()
            Case "Contas a Pagar"
                Contas_APagar()
        End Select
    End Sub

    Private Sub X_Todos_Click(sender As Object, e As EventArgs) Handles X_Todos.Click
        Select Case tab_Historicos.SelectedTab.Text
            Case "Contas a Receber"
                Contas_AReceber()
            Case "Contas a Pagar"
                Contas_APagar()
        End Select
    End Sub

    ''' <summary>
    ''' Opens the receivable title from the double-clicked row. The code comes from column index 3,
    ''' so reordering the grid's columns changes what is opened. "CHAMOU_CADASTRO" is put in
    ''' frm_Nome before the child form is centred in frm_Principal.
    ''' </summary>
    Private Sub dgv_Contas_AReceber_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Contas_AReceber.DoubleClick
        Try
            If dgv_Contas_AReceber.RowCount > 0 Then
                Codigo_Pesquisado = dgv_Contas_AReceber.CurrentRow.Cells(3).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Financeiro_Titulos_AReceber, 0)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for payable titles, again reading column index 3.
    ''' </summary>
    Private Sub dgv_Contas_APagar_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Contas_APagar.DoubleClick
        Try
            If dgv_Contas_APagar.RowCount > 0 Then
                Codigo_Pesquisado = dgv_Contas_APagar.CurrentRow.Cells(3).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Financeiro_Titulos_APagar, 0)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Purchase notes take their code from column index 2 and open in frm_NotaFiscal_Entrada.
    ''' </summary>
    Private Sub dgv_Compras_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Compras.DoubleClick
        Try
            If dgv_Compras.RowCount > 0 Then
                Codigo_Pesquisado = dgv_Compras.CurrentRow.Cells(2).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_NotaFiscal_Entrada, 0)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Issued notes also read column index 2 and open in frm_Outras_Notas.
    ''' </summary>
    Private Sub dgv_NotasEmitidas_DoubleClick(sender As Object, e As EventArgs) Handles dgv_NotasEmitidas.DoubleClick
        Try
            If dgv_NotasEmitidas.RowCount > 0 Then
                Codigo_Pesquisado = dgv_NotasEmitidas.CurrentRow.Cells(2).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Outras_Notas, 0)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Trata txt Data Inicial"
    Private Sub txt_DtInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.GotFocus
        ' The date fields pass 0 as the last ComFocus argument, where the entity field passes 1.
        ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.LostFocus
        SemFocus(Me, txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A non-empty start date must pass Format_Data or validation is cancelled. On success the end
    ''' date is overwritten with the start date, so for example entering 05/03 as the start date
    ''' gives a one-day range until the end date is edited again. Clearing the start date also
    ''' clears the end date, and the date filter then drops out because IsDate fails.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            If Trim(txt_DtInicial.Text) <> "" Then
                If Not Format_Data(txt_DtInicial, txt_DtInicial.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            Else
                txt_DtFinal.Text = ""
            End If
            ' Error icons on both date boxes are cleared, since the end date was just reset to
            ' match the start date.
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Trata txt Data Final"
    Private Sub txt_DtFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.GotFocus
        ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.LostFocus
        SemFocus(Me, txt_DtFinal, 1)
    End Sub

    ''' <summary>
    ''' The end date is only filtered key by key here; the search code checks its value with IsDate.
    ''' </summary>
    Private Sub txt_DtFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
#End Region

End Class
