' Manages the financial import screen's lookup fields, file selection and result grid, all through
' event handlers and helpers of this partial form class. When a typed chart-of-accounts or
' accounting-table code is validated, the database is queried and either the description label
' beside the box is filled or focus is held there with an error icon. The search key or button
' opens a lookup form instead, after the shared frm_Nome value is set to identify the field. The
' file button requires an import type first and then writes the chosen path into
' txt_Caminho_Arquivo. Carrega_Grid, reached through Pesquisar, filters by the company and branch
' codes placed on screen by the two Carrega_Configuracoes methods, reloads Ds_Pesquisa and binds
' it to dgv_Pesquisa through Bs_Pesquisa.
Imports System.ComponentModel
Imports System.IO
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Design.ViewModels

Partial Public Class frm_Importacao_Financeira
    Inherits System.Windows.Forms.Form

    ' Modes passed to ComFocus/SemFocus: 0 plain hint, 1 lookup hint / white back colour.
    Private Enum Classe_Escolhida As Byte
        TEXT = 0
        NUMBER = 1
    End Enum

#Region "Variaveis"
#End Region

#Region "Metodos privados"

    ''' <summary>
    ''' Pressing the key held in Variaveis.Cd_Campo_Pesq opens the same lookup as the button by
    ''' calling its Click handler directly, passing the key event args along as its EventArgs; any
    ''' other key is left alone.
    ''' </summary>
    Private Sub txt_Conta_Contabil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Contabil.KeyDown
        Try
            'Verifica a Tecla Pressionada
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Conta_Contabil_Click(sender, e)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Each typed character is replaced by the character whose code Numeros returns for it, so
    ''' Numeros decides what reaches the box; this handler has no Try block, so a failing conversion
    ''' is not sent to Trata_Erros.
    ''' </summary>
    Private Sub txt_Conta_Contabil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Contabil.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' On a match among the company's accounts with X_TIPO = 0 and X_ATIVO = 1, the first row's
    ''' DS_CONTA goes into lbl_Conta_Contabil and the error icon is cleared; on no match the icon
    ''' shows a message and e.Cancel keeps focus in the box.
    ''' </summary>
    Private Sub txt_Conta_Contabil_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Contabil.Validating
        Try
            ' An empty box, or one whose text equals txt_DescCampo, passes validation without a
            ' query, leaving the label and error icon as they were.
            If txt_Conta_Contabil.Text = "" Then Exit Sub
            If txt_Conta_Contabil.Text = txt_DescCampo Then Exit Sub
            ' Only numeric text is queried, because the code is concatenated straight into the
            ' WHERE clause as a number; non-numeric text blanks the label and clears the icon
            ' without cancelling.
            If IsNumeric(txt_Conta_Contabil.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Rst_Select As String
                With Rst
                    .ActiveConnection = CnBanco
                    ' The client-side cursor is set before opening so that RecordCount below gives
                    ' the real row count.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Rst_Select = "SELECT DS_CONTA " & _
                                 "FROM DBO.TBL_CONTABIL_PLANO_CONTAS " & _
                                 "WHERE CD_CONTA = " & txt_Conta_Contabil.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND (X_TIPO = 0) AND (X_ATIVO = 1)"
                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Rst_Select)
                    Rst_Select = String.Empty

                    ' Any nonzero count counts as found; if several rows match, the description
                    ' comes from the first one.
                    If Not .RecordCount = 0 Then
                        lbl_Conta_Contabil.Text = .Fields("DS_CONTA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Focus stays here until the code is found, the box is emptied or its text
                        ' is not numeric.
                        e.Cancel = True
                    End If

                    .Close()
                End With
                Rst = Nothing
            Else
                lbl_Conta_Contabil.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set to the form name plus a per-field suffix before Centra_Pesquisa shows the
    ''' lookup, so the shared value identifies which field started the search; this file's two
    ''' lookup buttons use distinct suffixes.
    ''' </summary>
    Private Sub btn_Conta_Contabil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Conta_Contabil.Click
        Try
            frm_Nome = Me.Name & "_Conta_Contabil"

            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, Me.Name, False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtTabelaContabil_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTabelaContabil.GotFocus
        ' The NUMBER mode is used both here and in the matching LostFocus handler, so the hint
        ' shown on entry is undone in the same mode on exit.
        ComFocus(Me, txtTabelaContabil, "Código da Conta Contábil.", Classe_Escolhida.NUMBER)
    End Sub

    Private Sub txtTabelaContabil_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTabelaContabil.LostFocus
        SemFocus(Me, txtTabelaContabil, Classe_Escolhida.NUMBER)
    End Sub

    ''' <summary>
    ''' Same key handling as txt_Conta_Contabil_KeyDown, routed to the accounting-table button.
    ''' </summary>
    Private Sub txtTabelaContabil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTabelaContabil.KeyDown
        Try
            'Verifica a Tecla Pressionada
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btnTabelaContabil_Click(sender, e)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txtTabelaContabil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTabelaContabil.KeyPress

        ' Same character filter through Numeros as the account field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub btnTabelaContabil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTabelaContabil.Click
        Try
            ' The suffix "_Tabela_Contabil" distinguishes this search from the "_Conta_Contabil"
            ' one in the shared frm_Nome.
            frm_Nome = Me.Name & "_Tabela_Contabil"

            Centra_Pesquisa(frm_PesqTabela_Contabil, Me.Name, False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as txt_Conta_Contabil_Validating, but against SEL_CONTABIL_TABELA_CONTABIL
    ''' filtered only by code and company, with no type or active condition, filling
    ''' lblTabelaContabil.
    ''' </summary>
    Private Sub txtTabelaContabil_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTabelaContabil.Validating
        Try
            If txtTabelaContabil.Text = "" Then Exit Sub
            If txtTabelaContabil.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txtTabelaContabil.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Rst_Select As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Rst_Select = "SELECT DS_TABELA_CONTABIL " & _
                                 "FROM DBO.SEL_CONTABIL_TABELA_CONTABIL " & _
                                 "WHERE CD_TABELA_CONTABIL = " & txtTabelaContabil.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Rst_Select)
                    Rst_Select = String.Empty

                    If Not .RecordCount = 0 Then
                        lblTabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabil, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabil, "Nenhuma Tabela Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    End If

                    .Close()
                End With
                Rst = Nothing
            Else
                lblTabelaContabil.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabil, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Caminho_Arquivo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Caminho_Arquivo.GotFocus
        ' TEXT mode is passed on entry, since the path box holds free text rather than a code.
        ComFocus(Me, txt_Caminho_Arquivo, "Arquivo para Importação Financeira.", Classe_Escolhida.TEXT)
    End Sub

    Private Sub txt_Caminho_Arquivo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Caminho_Arquivo.LostFocus
        SemFocus(Me, txt_Caminho_Arquivo, Classe_Escolhida.NUMBER)
    End Sub

    ''' <summary>
    ''' The folder dialog opens at the box's current text if any, otherwise at the process's current
    ''' directory; only OK writes the chosen folder back into the box.
    ''' </summary>
    Private Sub btn_Diretorio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Diretorio.Click
        Try
            Dim Fdl_Diretorio As New FolderBrowserDialog

            If Not String.IsNullOrEmpty(txt_Caminho_Arquivo.Text) Then
                Fdl_Diretorio.SelectedPath = txt_Caminho_Arquivo.Text
            Else
                Fdl_Diretorio.SelectedPath = Environment.CurrentDirectory
            End If
            If Fdl_Diretorio.ShowDialog() = DialogResult.OK Then
                txt_Caminho_Arquivo.Text = Fdl_Diretorio.SelectedPath
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With no valid import type, the user is warned, the combo gets focus and the method returns
    ''' without opening a dialog.
    ''' </summary>
    Private Sub btn_Arquivo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Arquivo.Click
        Try
            Dim Fdl_Arquivo As New OpenFileDialog

            If ValidaTipoImportacao(cmb_Tipo_Arquivo_Importacao) Then
                ' The chosen import type is appended to the title, e.g. an item shown as X gives
                ' "Selecione o Arquivo para Importação Financeira - X".
                Fdl_Arquivo.Title = "Selecione o Arquivo para Importação Financeira" & " - " & cmb_Tipo_Arquivo_Importacao.SelectedItem.ToString
            Else
                MsgBox("Selecione o tipo do arquivo a ser importado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                cmb_Tipo_Arquivo_Importacao.Focus()
                Exit Sub
            End If

            ' The start folder is the application folder when the box is empty, otherwise the
            ' directory part of its text, e.g. C:\Dados\extrato.txt gives C:\Dados; for a root
            ' path such as C:\ GetDirectoryName returns Nothing, which Trim turns into "" so the
            ' else branch below uses the application folder.
            Ds_Caminho_Arquivo = If(String.IsNullOrEmpty(txt_Caminho_Arquivo.Text), My.Application.Info.DirectoryPath, System.IO.Path.GetDirectoryName(txt_Caminho_Arquivo.Text))

            If Not Trim(Ds_Caminho_Arquivo) = "" Then
                ' A missing start folder is created so the dialog can open in it; a failure here
                ' goes to Trata_Erros and no dialog is shown.
                If Not Directory.Exists(Ds_Caminho_Arquivo) Then
                    Directory.CreateDirectory(Ds_Caminho_Arquivo)
                End If
                Fdl_Arquivo.InitialDirectory = Ds_Caminho_Arquivo
            Else
                Fdl_Arquivo.InitialDirectory = My.Application.Info.DirectoryPath
            End If

            ' Any file extension can be picked; the file's content is not checked here.
            Fdl_Arquivo.Filter = "Documento (*.*) |*.*"

            If Fdl_Arquivo.ShowDialog() = DialogResult.OK Then
                txt_Caminho_Arquivo.Text = Fdl_Arquivo.FileName
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills txt_Empresa and lbl_Empresa from TBL_EMPRESAS for Codigo_Empresa; with no row both
    ''' keep their previous text. Carrega_Grid later reads txt_Empresa for its filter.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            Dim RstC As New ADODB.Recordset
            Dim SQLC As String

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()

            With RstC
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                SQLC = "SELECT CD_EMPRESA, " & _
                       "DS_EMPRESA " & _
                       "FROM DBO.TBL_EMPRESAS " & _
                       "WHERE CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RstC, SQLC)
                SQLC = String.Empty

                If .RecordCount > 0 Then
                    txt_Empresa.Text = .Fields("CD_EMPRESA").Value
                    lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                End If

                .Close()
            End With
            RstC = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the branch, matched on both Codigo_Filial and Codigo_Empresa; txt_Filial
    ''' feeds the grid filter in Carrega_Grid.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            Dim RstC As New ADODB.Recordset
            Dim SQLC As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            With RstC
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                SQLC = "SELECT CD_FILIAL, " & _
                       "DS_FILIAL " & _
                       "FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA " & _
                       "WHERE CD_FILIAL = " & Codigo_Filial & " AND " & _
                       "CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RstC, SQLC)
                SQLC = String.Empty

                If .RecordCount > 0 Then
                    txt_Filial.Text = .Fields("CD_FILIAL").Value
                    lbl_Filial.Text = .Fields("DS_FILIAL").Value
                End If

                .Close()
            End With
            RstC = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Images come from the main form's shared img_Menus, by index for most buttons and by key for
    ''' one; an index beyond the list throws, so the buttons after it are left without an image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Importar.Image = frm_Principal.img_Menus.Images(20)
            btn_Pesquisar_Importacao.Image = frm_Principal.img_Menus.Images(3)
            btn_Baixar_Titulos_Selecionados.Image = frm_Principal.img_Menus.Images("Multiplos.jpg")
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Requires dgv_Pesquisa to have a column named NR_DOCUMENTO. With AutoGenerateColumns off,
    ''' binding in Carrega_Grid fills only the columns already defined on the grid.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            Me.dgv_Pesquisa.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            Me.dgv_Pesquisa.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Grid()
        Try
            ' When the required-field check fails, nothing is cleared or queried and the grid
            ' keeps its current rows.
            If Not Valida_Campos_Obrigatorios_Importacao() Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Loading_Inicia(False)

            'Limpa Conteudo do DataSet
            Ds_Pesquisa.Clear()

            ' The filter uses the company and branch codes shown on screen plus the current user,
            ' and keeps only rows with X_IMPORTAR = 0 and a CD_LANCAMENTO; e.g. company 1, branch
            ' 2, user 5 gives "(CD_EMPRESA = 1) AND (CD_FILIAL = 2) AND (CD_USUARIO = 5) AND
            ' (X_IMPORTAR = 0) AND CD_LANCAMENTO IS NOT NULL".
            Filtro = String.Format("(CD_EMPRESA = {0}) AND (CD_FILIAL = {1}) AND (CD_USUARIO = {2}) AND (X_IMPORTAR = 0) AND CD_LANCAMENTO IS NOT NULL ", txt_Empresa.Text, txt_Filial.Text, Codigo_Usuario)
            ' Rows with the highest X_LOCALIZADO come first, then by CD_LANCAMENTO, newest payment
            ' date, oldest due date and document number.
            SqlPesq = "SELECT * FROM " & Lancamento.TipoDeBaixa.ViewImportacao & " WHERE (" & Filtro & ") ORDER BY X_LOCALIZADO DESC, CD_LANCAMENTO ASC, DT_PAGAMENTO DESC, DT_VENCIMENTO ASC, NR_DOCUMENTO ASC"
            Set_Data_Pesquisa(SqlPesq, Ds_Pesquisa, Lancamento.TipoDeBaixa.ViewImportacao, 0)

            ' The binding chain is dataset, then table named after the view, then binding source,
            ' then grid; DataMember must match the table name Set_Data_Pesquisa filled.
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables(Lancamento.TipoDeBaixa.ViewImportacao).TableName
            dgv_Pesquisa.DataSource = Bs_Pesquisa

            'Limpa informações dos itens selecionados
            LimpaInformacoesItensGridSelecionado()

            ' RowCount is read after binding, so zero means the query returned nothing; the
            ' message box appears before Loading_Fim runs, while the loading state is still on.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            Loading_Fim(False)
            ' Moves the binding source's current position to the first row of the new results.
            Bs_Pesquisa.MoveFirst()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The cost-centre and managerial-account panels are enabled only when Nr_Regime_Apuracao_Custo
    ''' is 2 or 3; any other value disables both and blanks their codes and descriptions, so values
    ''' entered earlier cannot carry into a regime that does not use them.
    ''' </summary>
    Private Sub Controla_ContaGerencial()
        If Nr_Regime_Apuracao_Custo = 2 Or Nr_Regime_Apuracao_Custo = 3 Then
            pnl_Centro_Custo.Enabled = True
            pnl_Conta_Gerencial.Enabled = True
        Else
            pnl_Centro_Custo.Enabled = False
            pnl_Conta_Gerencial.Enabled = False
            txt_Centro_Custo.Text = String.Empty
            lbl_Centro_Custo.Text = String.Empty
            txt_Conta_Gerencial.Text = String.Empty
            lbl_Conta_Gerencial.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Carrega_Grid already catches its own exceptions, so this handler reports only what escapes
    ''' it.
    ''' </summary>
    Private Sub Pesquisar()
        Try
            Carrega_Grid()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
