' Lets a user stage the material stock entries posted after a configured audit cutoff, review them
' in a grid, and then trigger an audit that runs outside this form. On Load the form reads the
' cutoff date and the server's date order, then empties the user's staged rows. A search, from the
' key or from the button through SendKeys, runs Localizar, which checks and joins the filter
' boxes, copies matching view rows into TMP_MATERIAIS_MANUTENCAO_ESTOQUE_AUDITADO stamped with the
' user code, and reloads the grid through Carrega_Grid. Executar flags those staged rows, resets
' the shared finish flag and polls until it turns true. The staging table, filtered by CD_USUARIO,
' is the state shared by Load, Localizar, Limpar and the audit.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Design

Public Class frm_Materiais_Manutencao_Estoque_Auditado
    ''' <summary>
    ''' Permission recordset handed to Get_Permissao_Usuario during Load; Get_Permissao_User_OLD
    ''' opens it itself against the shared connection.
    ''' </summary>
    Dim TbPermissoes = New ADODB.Recordset
    ''' <summary>
    ''' Holds one table, named after the staging table, which exists only after Carrega_Grid's first
    ''' Fill; code that asks Tables for that name before a search gets Nothing back.
    ''' </summary>
    Dim Ds_Pesquisa As New DataSet
    ''' <summary>
    ''' Sits between Ds_Pesquisa and dgv_Pesquisa, so clearing the DataSet and rebinding empties the
    ''' grid without touching the database.
    ''' </summary>
    Dim Bs_Pesquisa As New BindingSource
    ''' <summary>
    ''' Recreated on every Carrega_Grid call with the query text and the ADODB connection string, so
    ''' each fill opens its own OLE DB connection.
    ''' </summary>
    Dim Dt_Adapter As System.Data.OleDb.OleDbDataAdapter
    Dim btn_sender As New Object
    ''' <summary>
    ''' Audit cutoff read from TBL_CONFIGURACOES_SERVER_APP during Load; Localizar keeps only
    ''' entries whose DT_LANCAMENTO is strictly later than it.
    ''' </summary>
    Dim Dt_Material_Estoque_Auditado As String = String.Empty
    ''' <summary>
    ''' SQL Server date order (a value such as "dmy") that decides whether Localizar sends the
    ''' cutoff text unchanged or rewrites it as year-month-day.
    ''' </summary>
    Dim Ds_Local_Dateformat As String = String.Empty
    Dim Tipo_Dados As String

    ''' <summary>
    ''' Opens this user's permission row for this form and marks the caption read-only when none of
    ''' the write flags is set; the Byte result is never assigned, so it stays 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' The row is keyed by the form's own Name together with the logged-in user code,
                ' so renaming the form changes which permission row matches.
                Dim strSQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') " & _
                                       "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, strSQL)

                strSQL = String.Empty

                ' Read-only only when include, delete and alter are all False; any single True
                ' leaves the caption unchanged.
                If (TbPermissoes.Fields("X_INCLUIR").Value = False) And _
                   (TbPermissoes.Fields("X_EXCLUIR").Value = False) And _
                   (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If

            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Shares the main form's image list instead of loading images here; each index is a position
    ''' in that list, and an index past its end throws into the Catch.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Executar.Image = frm_Principal.img_Menus.Images.Item(20)
            btn_Limpar.Image = frm_Principal.img_Menus.Images.Item(23)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Splits on ";" and requires every piece, trimmed, to parse as a Long, throwing otherwise;
    ''' Localizar relies on this before it splices the raw box text into its WHERE clause.
    ''' </summary>
    Private Sub Valida_Filtro_Codigos(ByVal Ds_Codigos As String)
        Dim Cd_Codigo As Long
        ' Example: "1; 2;3" passes, while "1;;2", a trailing "1;" or "1;a" fail, because an empty
        ' or lettered piece does not parse; a leading sign such as "-5" is accepted by
        ' Long.TryParse.
        For Each Ds_Codigo As String In Split(Ds_Codigos, ";")
            If Not Long.TryParse(Trim(Ds_Codigo), Cd_Codigo) Then
                ' The exception is not caught here, so it lands in Localizar's Catch, which
                ' reports it before any INSERT runs.
                Throw New ArgumentException("Filtro inválido: informe somente códigos numéricos separados por ponto e vírgula.")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the user's staged set: delete the old rows, build and validate the filter, copy
    ''' matching rows from the view, then reload the grid. The order matters, because the grid reads
    ''' only from the staging table.
    ''' </summary>
    Private Sub Localizar()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)
            ' Clearing first stops a repeated search from piling a second copy of the same entries
            ' onto the previous ones; rows of other users are left alone.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_MANUTENCAO_ESTOQUE_AUDITADO WHERE CD_USUARIO = " & Codigo_Usuario)
            frm_Principal.st_Status.Text = "Aguarde... Gerando Filtros."
            System.Windows.Forms.Application.DoEvents()

            Dim Ds_Comando_Where As String = ""

            ' Seed condition so that each filter below can be appended with " AND " whether or not
            ' earlier boxes were empty.
            Ds_Comando_Where = "(CD_MATERIAL > 0)"

            If Trim(txt_Filial.Text) <> "" Then
                Call Valida_Filtro_Codigos(txt_Filial.Text)
                ' Each ";" becomes an OR on the same column inside one pair of parentheses: "1;3"
                ' gives "(CD_FILIAL = 1 OR CD_FILIAL = 3)". Different boxes combine with AND, so
                ' filial 1 with brand 7 needs both to match.
                Ds_Comando_Where = Ds_Comando_Where & " AND (CD_FILIAL = " & Replace(txt_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
            End If

            If Trim(txt_Marca.Text) <> "" Then
                Call Valida_Filtro_Codigos(txt_Marca.Text)
                Ds_Comando_Where = Ds_Comando_Where & " AND (CD_MARCA = " & Replace(txt_Marca.Text, ";", " OR CD_MARCA = ") & ")"
            End If

            If Trim(txt_Produto.Text) <> "" Then
                Call Valida_Filtro_Codigos(txt_Produto.Text)
                Ds_Comando_Where = Ds_Comando_Where & " AND (CD_MATERIAL = " & Replace(txt_Produto.Text, ";", " OR CD_MATERIAL = ") & ")"
            End If
            If Trim(txt_SubGrupo.Text) <> "" Then
                Call Valida_Filtro_Codigos(txt_SubGrupo.Text)
                Ds_Comando_Where = Ds_Comando_Where & " AND (CD_SUBGRUPO = " & Replace(txt_SubGrupo.Text, ";", " OR CD_SUBGRUPO = ") & ")"
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                Call Valida_Filtro_Codigos(txt_Grupo.Text)
                Ds_Comando_Where = Ds_Comando_Where & " AND (CD_GRUPO = " & Replace(txt_Grupo.Text, ";", " OR CD_GRUPO = ") & ")"
            End If

            ' With a day-month-year server the stored cutoff string is passed as is; otherwise
            ' CDate parses it under the client culture and Format rewrites it as yyyy-MM-dd, so a
            ' day-first text becomes year-month-day joined by dashes.
            If Ds_Local_Dateformat = "dmy" Then
                Ds_Comando_Where = Ds_Comando_Where & " AND (DT_LANCAMENTO > '" & Dt_Material_Estoque_Auditado & "')"
            Else
                ' The Replace only matters if Format produced slashes; with the "yyyy-MM-dd"
                ' pattern shown the separators are already dashes.
                Ds_Comando_Where = Ds_Comando_Where & " AND (DT_LANCAMENTO > '" & Replace(Format(CDate(Dt_Material_Estoque_Auditado), "yyyy-MM-dd"), "/", "-") & "')"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Materiais."
            System.Windows.Forms.Application.DoEvents()

            ' INSERT ... SELECT copies the rows on the server and writes Codigo_Usuario as a
            ' literal CD_USUARIO, which is how the shared staging table separates users; both
            ' column lists must stay in the same order, one to one.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_MANUTENCAO_ESTOQUE_AUDITADO " & _
                                      "(CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,         CD_CONTADOR_ESTOQUE, CD_CONTADOR_CUSTO, DS_MATERIAL, DT_LANCAMENTO, CD_GRUPO, CD_SUBGRUPO, CD_MARCA, DS_MARCA)" & _
                                      "SELECT                                                     CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", CD_CONTADOR_ESTOQUE, CD_CONTADOR_CUSTO, DS_MATERIAL, DT_LANCAMENTO, CD_GRUPO, CD_SUBGRUPO, CD_MARCA, DS_MARCA FROM DBO.SEL_MATERIAIS_ESTOQUE_MANUTENCAO_AUDITORIA WHERE (" & Ds_Comando_Where & ")")
            ' Reads back from the staging table, not the view, so the grid shows exactly what the
            ' audit will later flag.
            Carrega_Grid()

            Call Loading_Fim(False)

            ' The Validating handlers exit early when their text equals txt_DescCampo, so
            ' recording the active box's text keeps a later focus change from repeating its lookup
            ' or, for Produto and Filial, clearing the fresh results.
            If Me.ActiveControl IsNot Nothing Then
                Variaveis.txt_DescCampo = Me.ActiveControl.Text
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads this user's staged rows, ordered by material, into Ds_Pesquisa and binds them to the
    ''' grid; it also refreshes the row counter and, for a single filial, the per-filial total.
    ''' </summary>
    Sub Carrega_Grid()
        Try
            Dim Ds_Comando_Where As String = ""
            Dim Ds_Comando_SQL As String = ""

            Ds_Comando_Where = "(CD_MATERIAL > 0) AND (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")"

            Ds_Comando_SQL = "SELECT * FROM DBO.TMP_MATERIAIS_MANUTENCAO_ESTOQUE_AUDITADO WHERE (" & Ds_Comando_Where & ") ORDER BY CD_MATERIAL"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Call Loading_Inicia(False)
            ' DataAdapter.Fill appends rows to an existing table, so clearing first keeps an
            ' earlier search from staying in the grid.
            Ds_Pesquisa.Clear()

            Dt_Adapter = New System.Data.OleDb.OleDbDataAdapter(Ds_Comando_SQL, ConexaoBd.CnBanco.ConnectionString)
            Dt_Adapter.Fill(Ds_Pesquisa, "TMP_MATERIAIS_MANUTENCAO_ESTOQUE_AUDITADO")

            Bs_Pesquisa.DataSource = Ds_Pesquisa
            ' DataMember names the table inside the DataSet, so the grid binds to its rows rather
            ' than to the DataSet itself.
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TMP_MATERIAIS_MANUTENCAO_ESTOQUE_AUDITADO").TableName
            dgv_Pesquisa.DataSource = Bs_Pesquisa

            Call Loading_Fim(False)

            ' An empty result still updates the counters, so labels left over from an earlier
            ' search are overwritten with 0.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
                lbl_Contador_Registros.Text = dgv_Pesquisa.RowCount
                lbl_TotalFilial.Text = 0
            Else
                dgv_Pesquisa.Focus()
                lbl_Contador_Registros.Text = dgv_Pesquisa.RowCount
                ' The per-filial total runs only when the Filial box holds one number; a list such
                ' as "1;2" is not numeric, so Agrupa_Resultado_Filial is skipped and
                ' lbl_TotalFilial keeps its previous value.
                If IsNumeric(txt_Filial.Text) = True Then
                    Call Agrupa_Resultado_Filial()
                End If
            End If

            ' Puts the current position back on the first row after the rebind.
            Bs_Pesquisa.MoveFirst()

            Ds_Comando_Where = String.Empty
            Ds_Comando_SQL = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Runs during Load, before any data is bound, so the grid must already have columns with these
    ''' exact names; a missing name gives Nothing and the Catch reports it.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Pesquisa.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_ORIGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_EMPRESA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_MARCA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_CONTADOR_ESTOQUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_CONTADOR_CUSTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns("DS_MARCA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            dgv_Pesquisa.Columns("DT_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Turning off auto generation after alignment keeps later bindings from adding columns
            ' beyond those the grid already has.
            dgv_Pesquisa.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Hands the form to Libera_Form when it closes; staged rows are not deleted here but on the
    ''' next Load, search or Limpar.
    ''' </summary>
    Private Sub frm_Materiais_Manutencao_Estoque_Auditado_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Form-level shortcuts; e.Shift = 0 compares the Boolean to zero, so each branch fires only
    ''' when Shift is not held.
    ''' </summary>
    Private Sub frm_Materiais_Manutencao_Estoque_Auditado_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' When the Filial box holds one number the total is left alone, because
                ' Carrega_Grid recomputes it after the search.
                If IsNumeric(txt_Filial.Text) = False Then
                    lbl_TotalFilial.Text = 0
                End If
                lbl_Contador_Registros.Text = 0

                ' Empties the grid before Localizar so that, if the search fails, no earlier rows
                ' are shown.
                Ds_Pesquisa.Clear()
                Bs_Pesquisa.DataSource = Ds_Pesquisa
                dgv_Pesquisa.DataSource = Bs_Pesquisa
                Localizar()
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TMP_MATERIAIS_MANUTENCAO_ESTOQUE_AUDITADO", "")
                ' Exits so that the exit branch below is not tested for this key.
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Manutencao_Estoque_Auditado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            ' Passes every key press to Enter_Tab with this form.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The button sends its shortcut as a key through SendKeys, wrapping the key name in
            ' braces as SendKeys expects, so a click and the keyboard run the same KeyDown path;
            ' the other menu buttons below do the same with their own key codes.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: permissions and layout first, then the cutoff and date order that Localizar
    ''' needs, then the header alignment that expects the grid's columns, and last the removal of
    ''' this user's stale staged rows.
    ''' </summary>
    Private Sub frm_Materiais_Manutencao_Estoque_Auditado_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            ' Reads DT_MATERIAL_ESTOQUE_AUDITADO from TBL_CONFIGURACOES_SERVER_APP with no row
            ' filter.
            Dt_Material_Estoque_Auditado = Funcoes.Busca_Campo_Tabela("", "", "DT_MATERIAL_ESTOQUE_AUDITADO", "TBL_CONFIGURACOES_SERVER_APP", "", "", "")

            ' A date order already held in Ds_Dateformat wins; otherwise the dateformat of the
            ' session language is read from sys.syslanguages through @@language.
            If Trim(Ds_Dateformat) <> "" Then
                Ds_Local_Dateformat = Ds_Dateformat
            Else
                Ds_Local_Dateformat = Funcoes.Busca_Campo_Tabela("", "", "dateformat", "SYS.SYSLANGUAGES", "name = @@language ", "", "")
            End If

            Call Alinha_Header()

            ' Removes rows staged by this user in an earlier session, so neither the grid nor a
            ' later audit picks up old entries.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_MANUTENCAO_ESTOQUE_AUDITADO WHERE CD_USUARIO = " & Codigo_Usuario)

            lbl_TotalFilial.Text = 0
            lbl_Contador_Registros.Text = 0

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        ' DefaultButton2 makes No the default, so pressing Enter on the prompt cancels the audit.
        If MsgBox("ESSA AÇÃO IRÁ EXECUTAR A AUDITORIA DOS ITENS SELECIONADOS EM TELA." & vbCrLf & vbCrLf &
                  "ESSE PROCESSO PODE SE TORNAR LENTO DEPENDENDO DA QUANTIDADE DE REGISTROS." & vbCrLf & vbCrLf &
                  "SOMENTE SERÁ LIBERADO O SISTEMA APÓS O TÉRMINO TOTAL DA AUDITORIA." & vbCrLf & vbCrLf &
                  "PORTANTO NÃO FINALIZE O MIVORIO EMPRESARIAL NESTE PERÍODO." & vbCrLf & vbCrLf &
                  "CONFIRMA A EXECUÇÃO DA AUDITORIA NO SISTEMA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

        ' The audit covers every row staged for this user, not only the grid's current selection,
        ' since the flagging UPDATE filters only on CD_USUARIO.
        Call Executar_Auditoria_Server_APP()

    End Sub

    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.GotFocus
        ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.LostFocus
        SemFocus(Me, txt_SubGrupo, 1)
    End Sub

    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        ' Passes each typed character through NumerosP and keeps the character code it returns;
        ' Filial and Marca use Numeros instead.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try
            ' The lookup key opens the same search form as the box's button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_SubGrupo_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a typed subgroup code against the active subgroups and shows its description. Text
    ''' that is not numeric, such as an empty box or a list "1;2", clears the label and the error
    ''' without a lookup, so lists pass here and are checked only at search time by
    ''' Valida_Filtro_Codigos.
    ''' </summary>
    Private Sub txt_SubGrupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating
        Try

            If txt_SubGrupo.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_SubGrupo.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                System.Windows.Forms.Application.DoEvents()

                Dim TbSubGrupo As New ADODB.Recordset
                Dim strSQL As String

                With TbSubGrupo
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    strSQL = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text & " AND (X_ATIVO = 1)"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbSubGrupo, strSQL)

                    strSQL = String.Empty

                    ' RecordCount is reliable here because the recordset uses a client-side
                    ' cursor.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Sub-Grupo com este Código.", ErrorIconAlignment.MiddleLeft)

                        ' Cancelling keeps focus in the box until a valid code is entered or the
                        ' box is emptied.
                        e.Cancel = True
                    Else
                        lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                TbSubGrupo = Nothing
                TbSubGrupo = Nothing

            Else
                lbl_SubGrupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click
        Try
            ' Stores this form's name in the shared Variaveis.frm_Nome before the lookup opens.
            Variaveis.frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_GotFocus(sender As Object, e As EventArgs) Handles txt_Grupo.GotFocus
        ComFocus(Me, txt_Grupo, "Código do Grupo.", 1)
    End Sub

    Private Sub txt_Grupo_LostFocus(sender As Object, e As EventArgs) Handles txt_Grupo.LostFocus
        SemFocus(Me, txt_Grupo, 1)
    End Sub

    Private Sub txt_Grupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Grupo.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Grupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Grupo_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same check as the subgroup box, against active groups in TBL_MATERIAIS_GROUP's table
    ''' TBL_MATERIAIS_GRUPO, with the description shown in lbl_Grupo.
    ''' </summary>
    Private Sub txt_Grupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Try
            If txt_Grupo.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Grupo.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                System.Windows.Forms.Application.DoEvents()

                Dim TbGrupo As New ADODB.Recordset
                Dim strSQL As String

                With TbGrupo
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    strSQL = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_MATERIAIS_GRUPO WHERE CD_GRUPO = " & txt_Grupo.Text & " AND (X_ATIVO = 1)"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbGrupo, strSQL)

                    strSQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Grupo com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_Grupo.Text = .Fields("DS_GRUPO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                TbGrupo = Nothing
                TbGrupo = Nothing

            Else
                lbl_Grupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Grupo_Click(sender As Object, e As EventArgs) Handles btn_Grupo.Click
        Try
            Variaveis.frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Produto_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Unlike the group boxes, a changed product code first clears the grid, so results from
    ''' another product are never left on screen; the lookup uses SEL_MATERIAIS with no active-flag
    ''' condition.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            If txt_Produto.Text = Variaveis.txt_DescCampo Then Exit Sub

            Ds_Pesquisa.Clear()
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            dgv_Pesquisa.DataSource = Bs_Pesquisa

            If IsNumeric(txt_Produto.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                System.Windows.Forms.Application.DoEvents()

                Dim TbDepto As New ADODB.Recordset
                Dim strSQL As String

                With TbDepto
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    strSQL = "SELECT DS_MATERIAL FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = " & txt_Produto.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbDepto, strSQL)

                    strSQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                TbDepto = Nothing
                TbDepto = Nothing

            Else
                lbl_Produto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            Variaveis.frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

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
    ''' A changed filial code clears the grid, and the lookup accepts only filiais of the current
    ''' Codigo_Empresa.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = Variaveis.txt_DescCampo Then Exit Sub

            Ds_Pesquisa.Clear()
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            dgv_Pesquisa.DataSource = Bs_Pesquisa

            If IsNumeric(txt_Filial.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                System.Windows.Forms.Application.DoEvents()

                Dim TbFilial As New ADODB.Recordset
                Dim strSQL As String

                With TbFilial
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    strSQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFilial, strSQL)

                    strSQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                TbFilial = Nothing
                TbFilial = Nothing

            Else
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            Variaveis.frm_Nome = Me.Name
            ' Setting txt_DescCampo to the current text makes the box's next Validating exit early
            ' while the text is unchanged.
            Variaveis.txt_DescCampo = txt_Filial.Text

            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Marca_GotFocus(sender As Object, e As EventArgs) Handles txt_Marca.GotFocus
        ComFocus(Me, txt_Marca, "Código da Marca.", 0)
    End Sub

    Private Sub txt_Marca_LostFocus(sender As Object, e As EventArgs) Handles txt_Marca.LostFocus
        SemFocus(Me, txt_Marca, 1)
    End Sub

    Private Sub txt_Marca_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Marca.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Marca_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Marca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Marca.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same pattern as the other boxes, against active brands, but without clearing the grid.
    ''' </summary>
    Private Sub txt_Marca_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Marca.Validating
        Try
            If txt_Marca.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Marca.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Marca."
                System.Windows.Forms.Application.DoEvents()

                Dim TbMarca As New ADODB.Recordset
                Dim strSQL As String

                With TbMarca
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    strSQL = "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA WHERE CD_MARCA = " & txt_Marca.Text & " AND (X_ATIVO = 1)"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMarca, strSQL)

                    strSQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nenhuma Marca com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Marca.Text = .Fields("DS_MARCA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                TbMarca = Nothing
                TbMarca = Nothing

            Else
                lbl_Marca.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Marca_Click(sender As Object, e As EventArgs) Handles btn_Marca.Click
        Try
            ' The "_Marca" suffix sets a value different from the plain form name that the other
            ' lookup buttons store, since this one opens the shared frm_PesqPadrao.
            Variaveis.frm_Nome = Me.Name + "_Marca"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the user's staged rows, passes the form to Type_Cast and empties the grid. The
    ''' rebind looks up the staging table in Ds_Pesquisa, so it needs a search to have run once;
    ''' before that the lookup returns Nothing and the step ends in the Catch.
    ''' </summary>
    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            System.Windows.Forms.Application.DoEvents()
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_MANUTENCAO_ESTOQUE_AUDITADO WHERE CD_USUARIO = " & Codigo_Usuario)

            Type_Cast(Me)

            Ds_Pesquisa.Clear()
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TMP_MATERIAIS_MANUTENCAO_ESTOQUE_AUDITADO").TableName
            dgv_Pesquisa.DataSource = Bs_Pesquisa

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellContentClick

    End Sub

    ''' <summary>
    ''' Shows in lbl_TotalFilial how many distinct materials are staged for the filial typed.
    ''' Grouping by material and filial yields one row per material, so rows (10,1), (10,1) and
    ''' (12,1) give two groups and the label shows 2.
    ''' </summary>
    Private Sub Agrupa_Resultado_Filial()
        Try
            Dim TbAuxiliar As New ADODB.Recordset
            Dim strSQL As String = String.Empty

            With TbAuxiliar
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()

                ' txt_Filial.Text goes straight into the query; Carrega_Grid calls this only after
                ' IsNumeric confirmed a single number.
                strSQL = "SELECT CD_MATERIAL, CD_FILIAL, COUNT(*) AS QTD FROM DBO.TMP_MATERIAIS_MANUTENCAO_ESTOQUE_AUDITADO WHERE CD_FILIAL = " & txt_Filial.Text & " GROUP BY CD_MATERIAL, CD_FILIAL ORDER BY CD_MATERIAL"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAuxiliar, strSQL)

                strSQL = String.Empty

                If .RecordCount > 0 Then
                    lbl_TotalFilial.Text = .RecordCount
                Else
                    lbl_TotalFilial.Text = 0
                End If

                .Close()
            End With

            TbAuxiliar = Nothing
            TbAuxiliar = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Flags the user's staged rows, clears the shared finish flag, then polls it every five
    ''' seconds until it reads true. Nothing in this class sets the flag back, so the loop ends only
    ''' when other code updates TBL_CONFIGURACOES_SERVER_APP.
    ''' </summary>
    Public Sub Executar_Auditoria_Server_APP()
        Try
            Call Loading_Inicia(False)

            Dim Bl_Finalizou_Auditoria As Boolean = False

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Tabela TMP_MATERIAIS_MANUTENCAO_ESTOQUE_AUDITADO."
            System.Windows.Forms.Application.DoEvents()

            ' Marks every row staged by this user; which rows are audited is decided by this flag
            ' and the user code, not by the grid.
            ConexaoBd.CnBanco.Execute(" UPDATE DBO.TMP_MATERIAIS_MANUTENCAO_ESTOQUE_AUDITADO SET X_EXECUTOU_AUDITORIA = 1 WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Executando Server App."
            System.Windows.Forms.Application.DoEvents()

            ' The reset must come before the loop; a flag left at 1 by an earlier run would
            ' otherwise end the wait at once. With no WHERE clause it touches every row of the
            ' table.
            ConexaoBd.CnBanco.Execute(" UPDATE DBO.TBL_CONFIGURACOES_SERVER_APP SET X_FINALIZOU_AUDITORIA = 0 ")

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando/Auditando Registros."
            System.Windows.Forms.Application.DoEvents()

            Do While Bl_Finalizou_Auditoria = False
                ' The field value is converted to Boolean on assignment, and the first read
                ' happens right after the reset.
                Bl_Finalizou_Auditoria = Funcoes.Busca_Campo_Tabela("", "", "X_FINALIZOU_AUDITORIA", "TBL_CONFIGURACOES_SERVER_APP", "", "", "")

                frm_Principal.st_Status.Text = "Aguarde... Executando Auditoria."
                System.Windows.Forms.Application.DoEvents()
                ' Sleep blocks the UI thread, so the window repaints only through the DoEvents
                ' call between waits.
                System.Threading.Thread.Sleep(5000)
            Loop

            frm_Principal.st_Status.Text = "Auditoria Realizada Com Sucesso."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Fim(False)

            MsgBox("AUDITORIA CONCLUÍDA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Only the grid and labels are cleared here; the flagged rows stay in the staging
            ' table until the next Load, search or Limpar deletes them.
            Ds_Pesquisa.Clear()
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TMP_MATERIAIS_MANUTENCAO_ESTOQUE_AUDITADO").TableName
            dgv_Pesquisa.DataSource = Bs_Pesquisa

            lbl_TotalFilial.Text = 0
            lbl_Contador_Registros.Text = 0

        Catch ex As Exception
            ' Stops the loading indicator and leaves a warning in the status bar before reporting,
            ' so the screen does not keep showing the audit as running.
            frm_Principal.st_Status.Text = "Atenção! Ocorreram problemas na Execução da Auditoria. Verifique!"
            Call Loading_Fim(False)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
