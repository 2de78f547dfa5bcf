' Copies one import-declaration addition of an invoice onto other items of the same invoice. On
' load the form takes header data from frm_Outras_Notas and fills two grids: dgv_Produtos lists
' the invoice items not yet linked to any addition, and dgv_Produtos_Entregues lists the items
' already linked. The user picks an addition code in txt_Adicao, which is checked against the
' additions view, and ticks X_GERAR rows. btn_Gerar_Arquivo_Click then copies the source
' addition's values into a new addition row for each ticked item and reloads both grids, so copied
' items move from the upper grid to the lower one. Toolbar buttons send the configured shortcut
' keys, and the form's KeyDown handler acts on them, so mouse and keyboard share one path.
Imports ADODB
Imports System.Data.OleDb
Imports System.ComponentModel

Public Class frm_Outras_Notas_Copia_Declaracao_Adicao

    ''' <summary>
    ''' Used to reset SQL strings after use and to test for blank text in validation.
    ''' </summary>
    Private Const Vazio As String = ""

#Region "Variáveis Módulo"
    ''' <summary>
    ''' Given the shared connection and a client cursor in Load; closed only if open (State = 1) and
    ''' released in FormClosed.
    ''' </summary>
    Dim TbImportacao As Recordset = New ADODB.Recordset
    Dim TbPermissoes As Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Row index reselected after each grid reload; reselection happens only when it is greater
    ''' than zero, so row 0 stays the default selection.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Set in Load from the X_NOTA_IMPORTACAO flag of the parent invoice's document type.
    ''' </summary>
    Dim X_Nota_Importacao As Boolean
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Holds the unlinked-items grid data filled by Carrega_Grid_Itens; btn_Gerar_Arquivo_Click
    ''' reads Tables(0) from it, so it must still come from that fill.
    ''' </summary>
    Dim Ds_Pesquisa As DataSet = New DataSet()
    ''' <summary>
    ''' Replaced on every Carrega_Grid_Itens call with an adapter for that call's SELECT; the
    ''' command builder in btn_Gerar_Arquivo_Click is built on whichever adapter was stored last.
    ''' </summary>
    Dim Dt_Adapter As OleDbDataAdapter = New OleDbDataAdapter
#End Region

#Region "Rotinas Padrão - SEMPRE DEVEM TER OS MESMOS NOMES E ESTAR VAZIAS"

    ''' <summary>
    ''' Opens the permissions view for this form name and the current user, and marks the caption as
    ''' read-only when include, delete and alter are all False; any error, including an empty
    ''' result, goes to Trata_Erros.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                ' PERMISSÕES DO USUÁRIO 
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
                Sql = Vazio

                If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If

            End With

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Icon positions index the main form's shared image list, so they must follow that list's
    ''' order; an index out of range raises and is routed to Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
            btn_Gerar_Arquivo.Image = frm_Principal.img_Menus.Images.Item(20)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Kept as part of the standard set of routines; it has no body, so the calls from Alterar (3)
    ''' and Cancelar (1) have no effect here.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

    End Sub

    Private Sub Relatorio()

    End Sub

    ''' <summary>
    ''' Allows editing only while the parent invoice is open; status text 2 or 99 means finalized or
    ''' invoiced and ends with a warning.
    ''' </summary>
    Private Sub Alterar()

        Try

            ' The status text is converted to a number for these comparisons, so non-numeric text
            ' raises an exception that ends in Trata_Erros.
            If (frm_Outras_Notas.ed_Status.Text = 2) Or (frm_Outras_Notas.ed_Status.Text = 99) Then
                MsgBox("Atenção... Nota Fiscal Nr. " & ed_Documento.Text & " FINALIZADA OU FATURADA." & vbCr &
                       "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Call Controla_Botoes(3)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' When a record ID is on screen, it is stored in the shared Codigo_Pesquisado; otherwise the
    ''' form's fields are reset through Type_Cast and the buttons are set to mode 1.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = lbl_ID.Text
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Excluir()

    End Sub

#End Region

#Region "Procedures Módulo"

    ''' <summary>
    ''' Copies the invoice header from the parent form. ed_Nota gets the invoice code, which the
    ''' adding routine and the txt_Adicao validation later use as CD_NOTA.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Nota.Text = frm_Outras_Notas.lbl_Cod.Text
            ed_Fornecedor.Text = frm_Outras_Notas.txt_Entidade.Text
            lbl_Fornecedor.Text = frm_Outras_Notas.lbl_Entidade.Text
            ed_Documento.Text = frm_Outras_Notas.ed_Documento.Text
            ed_Especie.Text = frm_Outras_Notas.txt_Especie.Text
            ed_DtEmissao.Text = frm_Outras_Notas.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Outras_Notas.lbl_Usuario.Text

            st_Status.Text = "Pronto."
            ' Runs after the copy so that field enabling sees the filled header.
            Call Habilita_Campo(1, Me)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Formata_Campos()

        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the items of the invoice that have no addition row yet. The subquery removes every
    ''' CD_ITEM already present as CD_ITEM_NF in the additions table for the same note, so items
    ''' copied by btn_Gerar_Arquivo_Click drop out on reload.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try

            Dim Sql As String

            Dim _binding As BindingSource = New BindingSource()

            ' The invoice code comes from frm_Outras_Notas_Itens, not from ed_Nota; CLng raises on
            ' non-numeric text, so the grid is not filled and the error goes to Trata_Erros.
            Sql = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA =" & CLng(frm_Outras_Notas_Itens.ed_Nota.Text) & " AND CD_ITEM NOT IN (SELECT CD_ITEM_NF FROM TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES WHERE CD_NOTA = " & CLng(frm_Outras_Notas_Itens.ed_Nota.Text) & ")"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' A fresh DataSet is created so rows from an earlier load do not stay mixed into the
            ' table the grid and the adding routine use.
            Ds_Pesquisa.Clear()
            Ds_Pesquisa = Nothing
            Ds_Pesquisa = New DataSet

            ' The adapter is kept in the field so the command builder in btn_Gerar_Arquivo_Click
            ' works against this same SELECT.
            Dt_Adapter = New OleDb.OleDbDataAdapter(Sql, CnBanco.ConnectionString)

            Dt_Adapter.Fill(Ds_Pesquisa, "SEL_NOTAS_EMITIDAS_ITENS")

            _binding.DataSource = Ds_Pesquisa
            ' The table name must match the one passed to Fill, or Tables() returns Nothing and
            ' setting DataMember raises.
            _binding.DataMember = Ds_Pesquisa.Tables("SEL_NOTAS_EMITIDAS_ITENS").TableName

            dgv_Produtos.DataSource = _binding

            If dgv_Produtos.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                If Linha_Atual > 0 Then
                    dgv_Produtos.Rows(0).Selected = False
                    dgv_Produtos.Rows(Linha_Atual).Selected = True
                End If
            End If

            Call Loading_Fim(False)

            Sql = Vazio

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the items already linked to additions for the invoice. The local Ds_Pesquisa shadows
    ''' the field, so this load never touches the data that btn_Gerar_Arquivo_Click reads from the
    ''' upper grid.
    ''' </summary>
    Private Sub Carrega_Grid_Itens_Adicao()
        Try

            Dim Ds_Pesquisa As DataSet = New DataSet
            Dim _binding As BindingSource = New BindingSource()
            Dim Vl_Pesquisa As String
            Dim Sql As String

            ' CD_ITEM_NF is aliased to CD_ITEM so this grid's item column carries the invoice item
            ' number, as in the upper grid.
            Vl_Pesquisa = "SELECT " &
                              " CD_ITEM_NF AS CD_ITEM, " &
                              "CD_MATERIAL, " &
                              "DS_MATERIAL, " &
                              "NR_ADICAO, " &
                              "NR_ADICAO_SEQUENCIAL, " &
                              "CD_FABRICANTE, " &
                              "CD_ID, " &
                              "CD_IDENTIFICACAO" &
                              " FROM DBO.SEL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES " &
                              "WHERE (CD_NOTA = " & CLng(frm_Outras_Notas_Itens.ed_Nota.Text) & ")"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' Set_Data_Pesquisa fills the DataSet under the table name passed here; DataMember
            ' below looks the table up by that same name.
            Call Set_Data_Pesquisa(Vl_Pesquisa, Ds_Pesquisa, "TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES", 0)

            _binding.DataSource = Ds_Pesquisa
            _binding.DataMember = Ds_Pesquisa.Tables("TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES").TableName

            dgv_Produtos_Entregues.DataSource = _binding

            If dgv_Produtos_Entregues.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                If Linha_Atual > 0 Then
                    dgv_Produtos_Entregues.Rows(0).Selected = False
                    dgv_Produtos_Entregues.Rows(Linha_Atual).Selected = True
                End If
            End If

            Call Loading_Fim(False)

            Sql = Vazio

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Turns off automatic columns so only the designer columns appear. Load calls it before
    ''' binding, and cells are later read by column name ("X_GERAR", "CD_ITEM"), so those designer
    ''' columns must keep these names.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Produtos.AutoGenerateColumns = False
            dgv_Produtos_Entregues.AutoGenerateColumns = False

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Procedimentação do Frm"

    ''' <summary>
    ''' Closes each module recordset only when its State is 1 (open), since closing a closed ADO
    ''' recordset raises, then hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Outras_Notas_Copia_Declaracao_Adicao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Try

            If TbImportacao.State = 1 Then
                TbImportacao.Close()
            End If

            TbImportacao = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If

            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Outras_Notas_Copia_Declaracao_Adicao_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub

    ''' <summary>
    ''' Dispatches the shortcut keys, including those sent by the toolbar buttons. Each branch acts
    ''' only when Shift is not held (e.Shift compared to 0 is False) and leaves e.Handled False, so
    ''' the key still propagates.
    ''' </summary>
    Private Sub frm_Outras_Notas_Copia_Declaracao_Adicao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Try


            ' The new and save keys are recognized but only stop further checks; this form takes
            ' no action on them.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                Call Cancelar()
                Exit Sub
            End If

            ' Shows table information for the additions table and its view.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES",
                                        "SEL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Enter_Tab receives every key pressed on the form, so Enter handling is shared across all
    ''' fields.
    ''' </summary>
    Private Sub frm_Outras_Notas_Copia_Declaracao_Adicao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        Try

            Call Enter_Tab(Me, e)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Setup order matters: permissions and menu setup run first, the grid columns are fixed by
    ''' Alinha_Header before any binding, and the header is copied before the grids load. A single
    ''' Try wraps all steps, so an exception skips every step after it.
    ''' </summary>
    Private Sub frm_Outras_Notas_Copia_Declaracao_Adicao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            With TbImportacao
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Documento."
            Application.DoEvents()

            ' Reads the flag only for an active document type whose code is in the parent's
            ' txt_TipoDoc; CLng raises on non-numeric text and CBool on a value it cannot convert,
            ' and either error stops the rest of Load.
            X_Nota_Importacao = CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                                                          "X_NOTA_IMPORTACAO", "TBL_TIPO_DOCUMENTOS",
                                                          "CD_TIPODOCUMENTO = " & CLng(frm_Outras_Notas.txt_TipoDoc.Text) & " AND X_ATIVO = 1", Vazio, Vazio))

            Call Alinha_Header()

            Call Carrega_Dados_Cabecalho()

            Call Carrega_Grid_Itens()

            Call Carrega_Grid_Itens_Adicao()

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Records this form as the caller in frm_Chamou before sending the search key, so the code
    ''' that reacts to the key knows where the search came from.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click

        Try

            frm_Chamou = Me.Name
            ' Busca_Descricao_Tecla gives the key's name, and the braces form SendKeys syntax, so
            ' the click behaves as if the user pressed the configured key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When opened from a register screen with a record already chosen, the handler returns early
    ''' and leaves the window state as it is.
    ''' </summary>
    Private Sub frm_Outras_Notas_Copia_Declaracao_Adicao_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Try

            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"       ' SE CHAMA O FROM SEM SHOWDIALOG E CADASTRO
                    If Codigo_Pesquisado > 0 Then
                        Exit Sub
                    End If
            End Select

            Me.WindowState = FormWindowState.Normal

            ' For a finalized (2) or invoiced (99) parent, Codigo_Pesquisado is set to 1 so shared
            ' code treats the form as holding an existing record.
            If (frm_Outras_Notas.ed_Status.Text = 2) Or (frm_Outras_Notas.ed_Status.Text = 99) Then
                Codigo_Pesquisado = 1
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Sets frm_Nome to this form before opening the three-column search, so the search can tell
    ''' which form asked and where to return the chosen code.
    ''' </summary>
    Private Sub btn_Adicao_Click(sender As Object, e As EventArgs) Handles btn_Adicao.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Outras_Notas_Copia_Declaracao_Adicao", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Both recordsets are declared outside the Try so the Finally block can close them even when
    ''' an exception stops the copy.
    ''' </summary>
    Private Sub btn_Gerar_Arquivo_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Arquivo.Click

        Dim TbEntregas As ADODB.Recordset = Nothing
        Dim Tb_Aux As ADODB.Recordset = Nothing

        Try

            ' A blank code stops the copy with an error icon and clears the shown addition number.
            If txt_Adicao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Adicao, "Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Adicao.Text = ""
                Exit Sub
            End If

            If dgv_Produtos.RowCount <= 0 Then Exit Sub

            ' Commits any pending cell edit so a checkbox clicked just before the button is seen
            ' in X_GERAR.
            dgv_Produtos.EndEdit()

            Dim Cmd As OleDbCommandBuilder = New OleDbCommandBuilder(Dt_Adapter)
            Dim _dataTable As DataTable = Ds_Pesquisa.Tables(0)
            Dim _dataTableChanges As DataTable = _dataTable.GetChanges

            TbEntregas = New ADODB.RecordsetClass
            Tb_Aux = New ADODB.RecordsetClass
            Dim _sql As String = ""
            Dim _cd_item_nf As Integer = 1

            With TbEntregas
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With Tb_Aux
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbEntregas

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Documento de Importação."
                Application.DoEvents()

                ' The source addition is found by invoice and CD_ID, the code validated in
                ' txt_Adicao. If no row matches, nothing is written and no message is shown.
                _sql = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES WHERE (CD_NOTA = " & CLng(ed_Nota.Text) & ") AND (CD_ID = " & CLng(txt_Adicao.Text) & ")"
                .Open(_sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                _sql = Vazio

                If .RecordCount > 0 Then

                    ' Item numbers for new rows start from the source addition's CD_ITEM and go up
                    ' by one per ticked row.
                    _cd_item_nf = .Fields("CD_ITEM").Value

                    For I As Integer = 0 To dgv_Produtos.RowCount - 1
                        If dgv_Produtos.Rows(I).Cells("X_GERAR").Value = True Then

                            With Tb_Aux

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Documento de Importação."
                                Application.DoEvents()

                                ' Tb_Aux is reused for each row, and an open ADO recordset cannot
                                ' be opened again, so it is closed first.
                                If .State = 1 Then
                                    .Close()
                                End If

                                _sql = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES WHERE (CD_NOTA = " & CLng(ed_Nota.Text) & ") AND (CD_ITEM_NF = " & CLng(dgv_Produtos.Rows(I).Cells("CD_ITEM").Value) & ")"
                                .Open(_sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                                _sql = Vazio

                                ' A row is inserted only when the item has no addition row yet; an
                                ' item that already has one keeps its data unchanged.
                                If .RecordCount <= 0 Then

                                    .AddNew()
                                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                                    .Fields("CD_NOTA").Value = ed_Nota.Text
                                    .Fields("CD_ITEM_NF").Value = dgv_Produtos.Rows(I).Cells("CD_ITEM").Value
                                    .Fields("CD_ITEM").Value = _cd_item_nf

                                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                                    ' Each optional value is copied only when the source has it; a
                                    ' DBNull leaves the new row's column unset rather than writing
                                    ' Null.
                                    If Not IsDBNull(TbEntregas.Fields("NR_ADICAO").Value) Then
                                        .Fields("NR_ADICAO").Value = TbEntregas.Fields("NR_ADICAO").Value
                                    End If

                                    If Not IsDBNull(TbEntregas.Fields("NR_ADICAO_SEQUENCIAL").Value) Then
                                        .Fields("NR_ADICAO_SEQUENCIAL").Value = TbEntregas.Fields("NR_ADICAO_SEQUENCIAL").Value
                                    End If

                                    If Not IsDBNull(TbEntregas.Fields("VL_DESCONTO_ADICAO").Value) Then
                                        .Fields("VL_DESCONTO_ADICAO").Value = TbEntregas.Fields("VL_DESCONTO_ADICAO").Value
                                    End If

                                    If Not IsDBNull(TbEntregas.Fields("VL_PIS").Value) Then
                                        .Fields("VL_PIS").Value = TbEntregas.Fields("VL_PIS").Value
                                    End If

                                    If Not IsDBNull(TbEntregas.Fields("VL_COFINS").Value) Then
                                        .Fields("VL_COFINS").Value = TbEntregas.Fields("VL_COFINS").Value
                                    End If

                                    If Not IsDBNull(TbEntregas.Fields("VL_BASE_PIS").Value) Then
                                        .Fields("VL_BASE_PIS").Value = TbEntregas.Fields("VL_BASE_PIS").Value
                                    End If

                                    If Not IsDBNull(TbEntregas.Fields("VL_BASE_COFINS").Value) Then
                                        .Fields("VL_BASE_COFINS").Value = TbEntregas.Fields("VL_BASE_COFINS").Value
                                    End If

                                    If Not IsDBNull(TbEntregas.Fields("VL_OUTRAS").Value) Then
                                        .Fields("VL_OUTRAS").Value = TbEntregas.Fields("VL_OUTRAS").Value
                                    End If

                                    If Not IsDBNull(TbEntregas.Fields("CD_FABRICANTE").Value) Then
                                        .Fields("CD_FABRICANTE").Value = TbEntregas.Fields("CD_FABRICANTE").Value
                                    End If

                                    ' The update timestamp comes from the server clock, not the
                                    ' local machine.
                                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                                    .Update()

                                End If

                                ' The counter moves even when the insert was skipped. Example:
                                ' source CD_ITEM 5, ticked items A, B, C, with B already linked: A
                                ' gets 5, B is skipped, C gets 7.
                                _cd_item_nf += 1

                            End With

                        End If
                    Next

                    ' Both grids are reloaded so the inserted items leave the upper list and
                    ' appear in the lower one. The success message shows even when every ticked
                    ' item was skipped or none was ticked.
                    Call Carrega_Grid_Itens()

                    Call Carrega_Grid_Itens_Adicao()

                    MsgBox("IMPORTAÇÃO REALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

                End If

            End With

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            Fechar_Recordset(TbEntregas)
            Fechar_Recordset(Tb_Aux)
        End Try

    End Sub

    Private Sub txt_Adicao_GotFocus(sender As Object, e As EventArgs) Handles txt_Adicao.GotFocus
        ' Shows the field hint through ComFocus when the addition code field gains focus.
        Call ComFocus(Me, txt_Adicao, "Código da Unidade.", 0)
    End Sub

    Private Sub txt_Adicao_LostFocus(sender As Object, e As EventArgs) Handles txt_Adicao.LostFocus
        Call SemFocus(Me, txt_Adicao, 1)
    End Sub

    ''' <summary>
    ''' The field-search key opens the same addition search as the button.
    ''' </summary>
    Private Sub txt_Adicao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Adicao.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Adicao_Click(sender, e)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each typed character's code goes through Numeros, and the returned code replaces the key, so
    ''' the field accepts only what Numeros lets through.
    ''' </summary>
    Private Sub txt_Unidade_Conversao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Adicao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Blank input gets an error icon but does not cancel, so focus can still leave; the copy
    ''' routine rejects a blank code itself.
    ''' </summary>
    Private Sub txt_Unidade_Conversao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Adicao.Validating

        Try

            If Trim(txt_Adicao.Text) = Vazio Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Adicao, "O Código da Adição é Obrigatório!", ErrorIconAlignment.MiddleLeft)
            Else

                ' Text equal to the shared txt_DescCampo value skips the lookup.
                If txt_Adicao.Text = txt_DescCampo Then
                    Exit Sub
                End If

                ' Non-numeric, non-blank text is neither looked up nor flagged; only numeric codes
                ' are checked against the additions of this invoice.
                If IsNumeric(txt_Adicao.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Unidade."
                    Application.DoEvents()

                    Dim Tb_Pesquisa As Recordset = New Recordset
                    Dim _sql As String

                    With Tb_Pesquisa
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    _sql = "SELECT CD_ID, NR_ADICAO FROM DBO.SEL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES WHERE " &
                           " (CD_NOTA = " & CLng(ed_Nota.Text) & ") AND (CD_ID = " & CLng(txt_Adicao.Text) & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Pesquisa, _sql)
                    _sql = Vazio

                    With Tb_Pesquisa
                        If .RecordCount = 0 Then

                            Provider_Erro(frm_Principal.ErrorProvider, txt_Adicao, "Nenhum Registro com este Código.",
                                          ErrorIconAlignment.MiddleLeft)
                            ' Cancelling keeps focus in the field until a code that exists for
                            ' this invoice is entered.
                            e.Cancel = True

                        Else
                            ' Shows the addition number of the chosen code and clears the error
                            ' icon by passing empty text.
                            lbl_Adicao.Text = .Fields("NR_ADICAO").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Adicao, Vazio, ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()

                    End With

                    Tb_Pesquisa = Nothing

                End If

            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
End Class
