' Runs a per-user stock check: product codes that are typed or scanned, or read from a collector
' file, add to the counted quantity in TMP_INVENTARIO, and the grid is reloaded from
' SRE_TMP_INVENTARIO and coloured by whether the count matches the stock position. Load and the
' clear button delete the current user's TMP_INVENTARIO rows, and every query, update and report
' formula is filtered by Codigo_Usuario, so each user works on separate rows. Ds_Pesquisa,
' Bs_Pesquisa and Dt_Adapter hold the grid data between reloads. Buttons send their shortcut key
' through SendKeys, so clicks and key presses both reach the form's KeyDown handler.
Imports System.Data.OleDb

Partial Public Class frm_Materiais_Conferencia_Estoque
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reloads the grid from the database and then colours its rows. When X_Ocultar_Conferido is
    ''' True, every row is painted MistyRose and its collector cell is locked, whatever its
    ''' quantities. Otherwise each row is coloured by comparing its collector count with its stock
    ''' position.
    ''' </summary>
    Public Sub Carrega_Grid(Optional ByVal X_Ocultar_Conferido As Boolean = False)
        Try
            Dim Ds_Condicao As String = ""
            Dim Ds_SQL As String = ""

            ' Limits the rows to the logged-in user and to positive material codes.
            Ds_Condicao = "(CD_MATERIAL > 0) AND " & _
                          "(CD_USUARIO = " & Codigo_Usuario & ")"

            Ds_SQL = "SELECT " & _
                        "* " & _
                        "FROM " & _
                        "DBO.SRE_TMP_INVENTARIO " & _
                        "WHERE " & _
                        "(" & Ds_Condicao & ") " & _
                        "ORDER BY " & _
                        "CD_MATERIAL"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            Loading_Inicia(False)

            ' Clearing first keeps Fill from adding the new rows next to the rows of the previous
            ' load.
            Ds_Pesquisa.Clear()

            ' A new adapter is built on each call from the shared connection's connection string.
            Dt_Adapter = New OleDbDataAdapter(Ds_SQL, CnBanco.ConnectionString)
            Dt_Adapter.Fill(Ds_Pesquisa, "SRE_TMP_INVENTARIO")

            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("SRE_TMP_INVENTARIO").TableName

            dgv_Pesquisa.DataSource = Bs_Pesquisa

            ' Rows are coloured only when Busca_Count returns more than zero for this user's rows
            ' with X_CONFERIDO = 1. Before any product has been counted, the rows keep their
            ' default style.
            If Busca_Count("TMP_INVENTARIO", "CD_USUARIO = " & Codigo_Usuario & " AND X_CONFERIDO = 1") > 0 Then
                Dim NewColor As System.Drawing.Color = System.Drawing.ColorTranslator.FromHtml("#D2FAD9")
                For I As Long = 0 To dgv_Pesquisa.RowCount - 1
                    If X_Ocultar_Conferido = True Then
                        dgv_Pesquisa.Rows(I).DefaultCellStyle.BackColor = System.Drawing.Color.MistyRose
                        dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_COLETOR").ReadOnly = True
                    Else
                        ' Example: stock position 10 and collector 10 gives a green row whose cell
                        ' stays editable. Collector 7 gives a MistyRose row with a read-only cell.
                        If dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_COLETOR").Value = dgv_Pesquisa.Rows(I).Cells("NR_ESTOQUE_POSICAO").Value Then
                            dgv_Pesquisa.Rows(I).DefaultCellStyle.BackColor = NewColor
                            dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_COLETOR").ReadOnly = False
                        Else
                            dgv_Pesquisa.Rows(I).DefaultCellStyle.BackColor = System.Drawing.Color.MistyRose
                            dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_COLETOR").ReadOnly = True
                        End If
                    End If
                Next
            End If

            Loading_Fim(False)

            Ds_Condicao = String.Empty
            Ds_SQL = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception ' Esta linha pega o erro e coloca em "ex".
            ' Errors go to Trata_Erros with the method name added, and the method then returns
            ' without rethrowing. Every handler in this form uses the same pattern.
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The named columns must already exist in the grid, because Load calls this before any data is
    ''' bound. If a name is not found, the exception skips the remaining lines, including the
    ''' AutoGenerateColumns setting.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Pesquisa.Columns("NR_ESTOQUE_POSICAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_CUSTO_REPOSICAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns("NR_QUANTIDADE_COLETOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_QUANTIDADE_DIFERENCA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.AutoGenerateColumns = False
        Catch ex As Exception ' Esta linha pega o erro e coloca em "ex".
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a status message, then calls DoEvents so the status label repaints before the message
    ''' is reset to "Pronto.".
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception ' Esta linha pega o erro e coloca em "ex".
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the inventory check report for the current user.
    ''' </summary>
    Private Sub Relatorio()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Both shared values are assigned before Centra_Relatorio is called. The formula uses
            ' report field syntax and keeps only the SRE_TMP_INVENTARIO rows of the current user.
            frm_Chamou = Me.Name
            Ds_Formula_Relatorio = "{SRE_TMP_INVENTARIO.CD_USUARIO} = " & Codigo_Usuario

            Centra_Relatorio("rel_Inventario_Conferencia_Estoque_Inventario.lay", "CONFERÊNCIA DE ESTOQUE - INVENTÁRIO.", "Relatório de Conferência de Estoque", Nothing, "", 0)
        Catch ex As Exception ' Esta linha pega o erro e coloca em "ex".
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a collector export file one line at a time and passes each product and quantity pair
    ''' to Verifica_Produto_Coletor. It then shows the inconsistencies panel if the tree has nodes,
    ''' and reloads the grid. The function returns early if the file is missing or the user answers
    ''' No.
    ''' </summary>
    Private Sub Importar_Produtos_Coletor(ByVal Ds_Arquivo As String)
        Try
            If Not IO.File.Exists(Ds_Arquivo) Then
                MsgBox("Arquivo de Importação da Contagem não Localizado!", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Conferência do Arquivo?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            'Limpa Inconsistências anteriores
            tv_Inconsistencias.Nodes.Clear()

            'Esconde Painel de Inconsistências
            pnl_Inconsistencias.Visible = False

            Dim Ds_Produto As String = ""
            Dim Ds_Quantidade As String = ""
            Dim Sr_Arquivo As IO.StreamReader = Nothing
            Dim Ds_Linha As String = ""

            ' The inner Try/Finally closes the reader even when a line throws. That exception then
            ' reaches the outer Catch, which skips the panel update and the grid reload.
            Sr_Arquivo = IO.File.OpenText(Ds_Arquivo)
            Try

                Ds_Linha = Sr_Arquivo.ReadLine()
                While Ds_Linha IsNot Nothing
                    'Checa se o Arquivo foi setado com o Separador ","
                    If Ds_Linha.Contains(",") Then
                        ' Comma format "product,quantity" with a dot as the decimal point.
                        ' Example: "123,2.5" gives product "123" and quantity "2,5", which CDbl
                        ' reads as 2.5 under a comma-decimal culture. An empty field after the
                        ' comma makes CDbl throw and ends the import.
                        Dim Ds_Conteudo() As String = Split(Ds_Linha, ",")
                        Ds_Produto = Ds_Conteudo(0)
                        Ds_Quantidade = Ds_Conteudo(1)
                        Ds_Quantidade = CDbl(Replace(Ds_Quantidade, ".", ","))
                    Else ' Não
                        ' Fixed-width format: the first 4 characters are the quantity, with spaces
                        ' removed, and characters 5 to 17 are the product. Example: "  12"
                        ' followed by a 13-character code gives quantity "12". A line shorter than
                        ' 5 characters gives an empty product.
                        Ds_Quantidade = Replace(Mid(Ds_Linha, 1, 4), " ", "")
                        Ds_Produto = Mid(Ds_Linha, 5, 13)
                    End If

                    Verifica_Produto_Coletor(Ds_Produto, Ds_Quantidade)

                    ' Resetting txt_DescCampo means the next validation of txt_Produto is not
                    ' skipped because of a value left over from this import.
                    txt_DescCampo = ""

                    Ds_Linha = Sr_Arquivo.ReadLine()
                End While

            Finally
                Sr_Arquivo.Close()
            End Try

            ' The panel stays hidden when the loop added no nodes to the tree.
            If tv_Inconsistencias.Nodes.Count <= 0 Then
                pnl_Inconsistencias.Visible = False
            Else
                pnl_Inconsistencias.Visible = True
            End If

            Carrega_Grid()
        Catch ex As Exception ' Esta linha pega o erro e coloca em "ex".
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Hands the closing form to Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_Conferencia_Estoque_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Libera_Form(Me)
        Catch ex As Exception ' Esta linha pega o erro e coloca em "ex".
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches the configurable shortcut keys, and only when Shift is not held. Handled stays
    ''' False, so the key also passes on normally. The table information branch exits early, so the
    ''' exit key is not tested after it.
    ''' </summary>
    Private Sub frm_Materiais_Conferencia_Estoque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            'Pesquisar.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Localizar()
            End If

            'Relatorio.
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
            End If

            'Informações de Tabelas.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TMP_INVENTARIO", "")
                Exit Sub
            End If

            'Sair do Formulário.
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception ' Esta linha pega o erro e coloca em "ex".
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Conferencia_Estoque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form goes through Enter_Tab.
            Enter_Tab(Me, e)
        Catch ex As Exception ' Esta linha pega o erro e coloca em "ex".
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Each button sends its shortcut key as a braced SendKeys token built by
            ' Busca_Descricao_Tecla. The click then runs through the same KeyDown branch as the
            ' keyboard shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception ' Esta linha pega o erro e coloca em "ex".
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception ' Esta linha pega o erro e coloca em "ex".
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception ' Esta linha pega o erro e coloca em "ex".
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception ' Esta linha pega o erro e coloca em "ex".
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the form in order: permissions, menu tips, images, saved settings and the focus
    ''' helper. It then fills the date, company and branch fields, reads the system and user
    ''' settings, and clears the user's temporary inventory rows.
    ''' </summary>
    Private Sub frm_Materiais_Conferencia_Estoque_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            ' Takes the first 10 characters of the main form's period text.
            txt_DtInicial.Text = Mid(frm_Principal.st_Periodo.Text, 1, 10)

            ed_Empresa.Text = Codigo_Empresa
            ed_Filial.Text = Codigo_Filial
            ' The branch name is looked up only when the company code is also numeric, because
            ' both values are used in its filter.
            If IsNumeric(ed_Empresa.Text) Then
                lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & ed_Empresa.Text, "", "")
                If IsNumeric(ed_Filial.Text) Then
                    lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & ed_Empresa.Text, "", "")
                End If
            End If

            'Verifica parametrização da empresa
            Dim Ds_Dados_Config As New DataSet
            Ds_Dados_Config = Get_Configuracoes_Padrao_Sistema()
            ' Only the first row of the settings is read. When no table or row comes back, the
            ' flag keeps its current value, and the same holds for the user settings below.
            If Ds_Dados_Config.Tables.Count > 0 Then
                If Ds_Dados_Config.Tables(0).Rows.Count > 0 Then
                    X_Pesquisa_Cod_Identificacao_Vinculado = Ds_Dados_Config.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString()
                End If
            End If

            'Verifica parametrização do usuário
            Dim Ds_Dados_Config_Usuario As New DataSet
            Ds_Dados_Config_Usuario = Get_Configuracoes_Usuario()
            If Ds_Dados_Config_Usuario.Tables.Count > 0 Then
                If Ds_Dados_Config_Usuario.Tables(0).Rows.Count > 0 Then
                    X_Informa_Qtde_Manual = Ds_Dados_Config_Usuario.Tables(0).Rows(0)("X_PERMITIR_DIGITAR_QUANTIDADE_CONFERENCIA_ESTOQUE").ToString()
                End If
            End If

            'Desabilita permite digitar quantidade manual(geralmente é setado pelo leitor de código de barras para limitar)
            If X_Informa_Qtde_Manual = False Then
                ' The whole collector column becomes read-only when this user may not type
                ' quantities. That leaves scanning or import as the only way to change counts.
                dgv_Pesquisa.Columns("NR_QUANTIDADE_COLETOR").ReadOnly = True
            End If

            'Ajusta Campos do Grid Pesquisa Inferior
            Alinha_Header()

            Habilita_Campo(1, Me)

            'Limpa TMP_Inventário
            CnBanco.Execute("DELETE FROM DBO.TMP_INVENTARIO WHERE CD_USUARIO = " & Codigo_Usuario)
        Catch ex As Exception ' Esta linha pega o erro e coloca em "ex".
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Deletes the user's temporary rows, resets the fields with the same steps as Load, and
    ''' reloads the grid so it reflects the cleared table.
    ''' </summary>
    Private Sub btn_Limpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Limpar.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            'Limpa TMP_Inventário ao Limpar Formulário
            CnBanco.Execute("DELETE FROM DBO.TMP_INVENTARIO WHERE CD_USUARIO = " & Codigo_Usuario)

            ' Type_Cast and Habilita_Campo(1, Me) run in the same order as in Load, before the
            ' fields are filled again.
            Type_Cast(Me)

            Habilita_Campo(1, Me)

            txt_DtInicial.Text = Mid(frm_Principal.st_Periodo.Text, 1, 10)

            ed_Empresa.Text = Codigo_Empresa
            ed_Filial.Text = Codigo_Filial
            If IsNumeric(ed_Empresa.Text) Then
                lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & ed_Empresa.Text, "", "")
                If IsNumeric(ed_Filial.Text) Then
                    lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & ed_Empresa.Text, "", "")
                End If
            End If

            Carrega_Grid()
        Catch ex As Exception ' Esta linha pega o erro e coloca em "ex".
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The search key opens the same material lookup as the product button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Produto_Click(sender, e)
        Catch ex As Exception ' Esta linha pega o erro e coloca em "ex".
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Every typed character is passed through Letras before the text box accepts it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Looks up the entered code as a material code, a barcode or an identification code. When
    ''' found, it adds one count step to the user's TMP_INVENTARIO rows for that material and
    ''' recalculates the difference. Validation is skipped when the text equals txt_DescCampo.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            If txt_Produto.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Produto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                Application.DoEvents()

                Dim Rst_Pesquisa As New ADODB.Recordset
                Dim Ds_SQL As String = ""
                With Rst_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The same text is used three times: unquoted for the numeric material code
                    ' and quoted for the barcode and identification code. Services and inactive
                    ' materials are excluded, and the branch filter is appended.
                    Ds_SQL = String.Format("SELECT CD_MATERIAL, DS_MATERIAL, NR_INDICE_CALCULO_QUANTIDADE_PESO FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = {0} OR CD_CODBARRA = '{1}' OR CD_IDENTIFICACAO = '{2}') AND (X_SERVICO = 0) AND (X_ATIVO = 1) {3}", txt_Produto.Text, txt_Produto.Text, txt_Produto.Text, Get_Filtro_Material_Filial(Me))
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Pesquisa, Ds_SQL)

                    Ds_SQL = String.Empty

                    'busca local codigo de identificação quando não tem o codigo principal principal e tem vinculado
                    If X_Pesquisa_Cod_Identificacao_Vinculado = True Then
                        If .RecordCount = 0 Then
                            If .State = 1 Then .Close()
                            Ds_SQL = String.Format("SELECT CD_MATERIAL, DS_MATERIAL,NR_INDICE_CALCULO_QUANTIDADE_PESO FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = {0} OR CD_CODBARRA = '{1}' OR CD_IDENTIFICACAO = '{2}' {3}) AND (X_ATIVO = 1) {4}", txt_Produto.Text, txt_Produto.Text, txt_Produto.Text, Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False), Get_Filtro_Material_Filial(Me))
                            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Pesquisa, Ds_SQL)
                            Ds_SQL = String.Empty
                        End If
                    End If

                    ' Cancelling the validation keeps focus in the field while the error icon is
                    ' shown.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Dim Ds_Quantidade As String = ""
                        ' The material's quantity index is the step added per scan. The value is
                        ' stored as a string and converted again when compared and formatted
                        ' below.
                        Ds_Quantidade = CDbl(!NR_INDICE_CALCULO_QUANTIDADE_PESO.Value)

                        ' The field is overwritten with the material code, so a scanned barcode is
                        ' displayed as the code.
                        txt_Produto.Text = !CD_MATERIAL.Value
                        lbl_Produto.Text = !DS_MATERIAL.Value

                        ' The update runs only when the material is already in the grid. If it is
                        ' not, the name is still shown and nothing is counted. The update runs
                        ' once for each matching grid row, and each run touches every row of that
                        ' material for this user.
                        For I As Long = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value = !CD_MATERIAL.Value Then
                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                                Application.DoEvents()

                                ' Adds the index when it is above zero, otherwise 1. Example: an
                                ' index of 0 adds 1, and an index of 2,5 is written as "2.5" after
                                ' the comma is replaced with a dot for the SQL decimal.
                                CnBanco.Execute("UPDATE DBO.TMP_INVENTARIO SET X_CONFERIDO = 1, NR_QUANTIDADE_COLETOR = NR_QUANTIDADE_COLETOR + " & IIf(Ds_Quantidade > 0, Replace(CDbl(Ds_Quantidade), ",", "."), 1) & " WHERE CD_MATERIAL = " & !CD_MATERIAL.Value & " AND CD_USUARIO = " & Codigo_Usuario)

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Quantidade Diferença."
                                Application.DoEvents()

                                'Atualiza Quantidade Diferença
                                CnBanco.Execute("UPDATE DBO.TMP_INVENTARIO SET NR_QUANTIDADE_DIFERENCA = NR_ESTOQUE_POSICAO - NR_QUANTIDADE_COLETOR WHERE CD_MATERIAL = " & !CD_MATERIAL.Value & " AND CD_USUARIO = " & Codigo_Usuario)

                            End If
                        Next

                        ' The reload recolours the rows using the new counts.
                        Carrega_Grid()

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                'Desaloca Recordset da Memória
                Rst_Pesquisa = Nothing
            Else
                ' Non-numeric text clears the description and the error but does not cancel, so
                ' focus can leave the field.
                lbl_Produto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception ' Esta linha pega o erro e coloca em "ex".
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Produto.Click
        Try
            ' frm_Nome is set before the search form opens, so this form is already recorded as
            ' the caller.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception ' Esta linha pega o erro e coloca em "ex".
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
