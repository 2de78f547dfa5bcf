' Supports the tax grid maintenance screen. It sets toolbar icons from the main form's shared
' image list, and it adds a read-only tag to the caption when the user has none of the include,
' delete or change rights. It also runs a filtered search into Ds_Pesquisa, which is shown in
' dgv_Pesquisa through Bs_Pesquisa. Carrega_Grid creates the Dt_Adapter and Ds_Pesquisa that
' Atualiza_Tabela_Temporaria later reuses, so a search must run before an update. Every method
' sends its exceptions to Trata_Erros, tagged with its own method name.
Imports System.Data.OleDb

Partial Public Class frm_Grade_Tributaria_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up this form's permission row for the current user by form name and user code. If the
    ''' include, delete and change flags are all False, it appends " - SOMENTE LEITURA" to the
    ''' caption. If any flag is True, the caption is left unchanged.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            'Seta Mensagem do Satus da Barra
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."

            'Scroll Bar
            System.Windows.Forms.Application.DoEvents()

            Dim Sql As String
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' Uses a client-side cursor, so the recordset is read on the client once the query
                ' has run.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            'SQL - RecordSet
            Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "')" & _
                  " AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
            Sql = String.Empty

            ' Reads only the current record after opening, which is the first returned row.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Each index points to a position in frm_Principal.img_Menus. Reordering that list changes the
    ''' icons shown here.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Duplicar_Grade.Image = frm_Principal.img_Menus.Images(10)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Checks that a grade code is present, builds the WHERE clause from the filled-in filter
    ''' boxes, fills the dataset and binds it to the grid. It exits early, without searching, while
    ''' any error-provider mark remains.
    ''' </summary>
    Public Sub Carrega_Grid()
        Try
            'Seta Mensagem do Satus da Barra
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            'Scroll Bar
            System.Windows.Forms.Application.DoEvents()

            ' A blank or space-only grade code gets an error mark, and Verifica_ErrorProvider then
            ' stops the search.
            If Trim$(txt_Grade_Tributaria.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "Código da Grade Tributária é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            'Validações
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            'Seta Mensagem do Satus da Barra
            frm_Principal.st_Status.Text = "Aguarde... Gerando Filtros."

            'Scroll Bar
            System.Windows.Forms.Application.DoEvents()

            Dim Sql_Filtro As String
            Dim Sql As String
            Dim Parametros As New List(Of String)

            'Filtros
            Sql_Filtro = "(CD_GRADE = ?)"
            ' OleDb matches "?" placeholders by position, so values must be added to Parametros in
            ' the same order as their placeholders appear in Sql_Filtro.
            Parametros.Add(txt_Grade_Tributaria.Text)

            ' Numeric filters are written into the text only when IsNumeric accepts them. Empty or
            ' non-numeric boxes are skipped and do not narrow the search.
            If IsNumeric(txt_Filial.Text) = True Then
                Sql_Filtro = Sql_Filtro & " AND (CD_FILIAL = " & txt_Filial.Text & ")"
            End If
            If Trim$(txt_CME_Entradas_FUF.Text) <> "" Then
                Dim Codigos_Entrada() As String = Split(txt_CME_Entradas_FUF.Text, ";")
                ' For example, "5;7;9" splits into 3 codes. Space(2) gives two spaces, and each
                ' becomes " OR CD_CME_ENTRADA = ?", giving three placeholders for three values. A
                ' trailing ";" yields an empty code that still gets its own placeholder.
                Sql_Filtro = Sql_Filtro & " AND (CD_CME_ENTRADA = ?" & Replace(Space(Codigos_Entrada.Length - 1), " ", " OR CD_CME_ENTRADA = ?") & ")"
                Parametros.AddRange(Codigos_Entrada)
            End If
            If Trim$(txt_CME_Saidas_FUF.Text) <> "" Then
                Dim Codigos_Saida() As String = Split(txt_CME_Saidas_FUF.Text, ";")
                Sql_Filtro = Sql_Filtro & " AND (CD_CME_SAIDA = ?" & Replace(Space(Codigos_Saida.Length - 1), " ", " OR CD_CME_SAIDA = ?") & ")"
                Parametros.AddRange(Codigos_Saida)
            End If
            If IsNumeric(txt_CME_Simples_Remessa.Text) = True Then
                Sql_Filtro = Sql_Filtro & " AND (CD_CME_SIMPLES_REMESSA = " & txt_CME_Simples_Remessa.Text & ")"
            End If
            If IsNumeric(txt_Classificacao.Text) = True Then
                Sql_Filtro = Sql_Filtro & " AND (CD_CLASSIFICACAO = " & txt_Classificacao.Text & ")"
            End If
            If IsNumeric(txt_TipoDoc.Text) = True Then
                Sql_Filtro = Sql_Filtro & " AND (CD_TIPODOCUMENTO = " & txt_TipoDoc.Text & ")"
            End If
            If IsNumeric(txt_UF.Text) = True Then
                Sql_Filtro = Sql_Filtro & " AND (CD_ESTADO = " & txt_UF.Text & ")"
            End If

            ' Adds a constant X_ATUALIZAR column set to 0 on every returned row.
            Sql = "SELECT *, 0 AS X_ATUALIZAR FROM DBO.SEL_GRADE_TRIBUTARIA_ITENS WHERE (" & Sql_Filtro & ") ORDER BY CD_GRADE"

            'Grid
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Call Loading_Inicia(False)
            ' Clearing first keeps rows from an earlier search from piling up in the same table.
            Ds_Pesquisa.Clear()
            ' A new adapter is created on each search and replaces the one used by
            ' Atualiza_Tabela_Temporaria.
            Dt_Adapter = New OleDb.OleDbDataAdapter(Sql, ConexaoBd.CnBanco.ConnectionString)
            For Each Valor As String In Parametros
                Dt_Adapter.SelectCommand.Parameters.AddWithValue("?", Valor)
            Next
            Dt_Adapter.Fill(Ds_Pesquisa, "SEL_GRADE_TRIBUTARIA_ITENS")
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("SEL_GRADE_TRIBUTARIA_ITENS").TableName
            dgv_Pesquisa.DataSource = Bs_Pesquisa

            Call Loading_Fim(False)
            ' RowCount is read after binding, so zero here means the query returned no rows.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & vbCr & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If
            Bs_Pesquisa.MoveFirst()

            Sql_Filtro = String.Empty
            Sql = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when the grid is empty. Otherwise it closes any open cell edit and then runs
    ''' Atualizar_Grade_Tributaria.
    ''' </summary>
    Private Sub Atualiza_Tabela_Temporaria(Optional ByVal X_Lista_Preco As Boolean = False)
        Try
            If dgv_Pesquisa.RowCount > 0 Then
                ' Commits the cell being edited into the bound DataTable, so the last typed value
                ' is part of the table before it is read.
                dgv_Pesquisa.EndEdit()
                ' Builds its commands from the SelectCommand of the adapter created by the latest
                ' search.
                Dim dbUpdate As New OleDbCommandBuilder(Dt_Adapter)

                'Atualizar Registros Temporários
                Dim dtUpdate As DataTable = Ds_Pesquisa.Tables(0).GetChanges 'Atualiza DataTable 'Retorna Alteração

                'Atualiza Grades
                Call Atualizar_Grade_Tributaria()

                'Focos
                dgv_Pesquisa.Focus()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
