' Partial form class that gathers filters for grouping promotional materials: a product code
' range, brand, classification, subgroup, group and single product. On load it resolves the data
' context, applies permissions and toolbar setup, reads the system defaults, and deletes the
' current user's rows from TMP_MATERIAIS_PROMOCAO_AGRUPAMENTO before formatting the fields. Each
' lookup field follows the same cycle: GotFocus and LostFocus go to ComFocus and SemFocus,
' KeyPress filters characters, the search key opens a search form, and Validating queries the
' database through an ADODB recordset on CnBanco. A valid code puts its description in the
' matching label; an unknown code sets an ErrorProvider message and cancels validation. Toolbar
' clicks are turned into keystrokes, and Executar hands off to Gerar_Produtos_Promocao. Product
' validation depends on X_Pesquisa_Cod_Identificacao_Vinculado, so it relies on Load having read
' the defaults first.
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports System.ComponentModel

Partial Public Class frm_Materiais_Promocao_Agrupamento
    Inherits System.Windows.Forms.Form

    ' Tool bar images (indexes of frm_Principal.img_Menus, as the other screens use them).
    Private Sub Carrega_Imagens()
        ' Each image is picked by a fixed index into the shared list. If an index is out of range,
        ' an exception is thrown and the assignments after it are skipped, leaving those buttons
        ' without images.
        Try
            ' Gives the menu bar the same ImageList the button images come from, so any
            ' index-based image on bar items resolves against that list.
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            Me.btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
            Me.btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            Me.btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
        Catch ex As Exception
            ' All handlers report errors the same way: the exception message, the name of the
            ' method that failed, and the form name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar buttons do not run their actions directly. Each one sends the keystroke
    ''' configured for that action, so a click and a key press follow the same route.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' SendKeys expects special keys as a name inside braces, for example {F3}.
            ' Busca_Descricao_Tecla therefore has to return a name SendKeys understands, or Send
            ' throws and the error is reported.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            ' Same pattern as Pesquisar, using the key configured in Variaveis.Cd_Ajuda.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            ' Same pattern, using the key configured in Variaveis.Cd_InfoTab.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Closing also goes through the configured key instead of calling Close, so whatever
            ' handles that key decides how the form exits.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. The context and permissions come first, then the visual setup, then the
    ''' defaults that later validations read. The temp cleanup runs last, before field formatting.
    ''' An exception at any step skips every step after it, including the cleanup.
    ''' </summary>
    Private Sub frm_Materiais_Promocao_Agrupamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ' Stores the BancoContexto instance from the Ninject kernel in _contexto.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()

            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            'CARREGA PELO BANCO DE DADOS
            Dim ds As New DataSet
            ' Both the table count and the row count are checked. An empty result leaves the two
            ' settings at whatever they held before, without raising an error.
            ds = Get_Configuracoes_Padrao_Sistema()
            If ds.Tables.Count > 0 Then
                If ds.Tables(0).Rows.Count > 0 Then
                    ' This flag is compared with True in txt_Produto_Validating. It decides
                    ' whether a second, wider product lookup runs when the direct lookup finds
                    ' nothing.
                    X_Pesquisa_Cod_Identificacao_Vinculado = ds.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                    validarFiliaisCarteiraPagamento = ds.Tables(0).Rows(0)("X_VALIDAR_CLIENTES_FILIAL")
                End If
            End If

            Call Alinha_Header()

            ' Removes only the rows belonging to Variaveis.Codigo_Usuario, so each time the form
            ' opens the user starts with an empty temp set, and other users' rows are not touched.
            CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_PROMOCAO_AGRUPAMENTO WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This handler has no Try block of its own. Any error handling is left to
    ''' Gerar_Produtos_Promocao.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Call Gerar_Produtos_Promocao()
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired through Handles to txt_CodProduto_Inicial. The Final
    ''' handlers below are wired the same way to txt_CodProduto_Final.
    ''' </summary>
    Private Sub txt_NrDocumento_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_CodProduto_Inicial.GotFocus
        ComFocus(Me, txt_CodProduto_Inicial, "Número do Documento Inicial.", 0)
    End Sub

    Private Sub txt_NrDocumento_Inicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CodProduto_Inicial.KeyPress
        ' The key's character code goes through NumerosP, and the code it returns replaces the
        ' typed character. Whatever NumerosP maps a key to is what reaches the box.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_CodProduto_Inicial.LostFocus
        SemFocus(Me, txt_CodProduto_Inicial, 1)
    End Sub

    ''' <summary>
    ''' After the initial code is accepted, the final code is overwritten with the same value,
    ''' making the range a single code by default. For example, typing 150 in the initial box sets
    ''' the final box to 150, replacing anything typed there before. This handler never cancels
    ''' validation.
    ''' </summary>
    Private Sub txt_NrDocumento_Inicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_CodProduto_Inicial.Validating
        If txt_CodProduto_Inicial.Text <> txt_DescCampo Then
            txt_CodProduto_Final.Text = txt_CodProduto_Inicial.Text
        End If
    End Sub

    Private Sub txt_NrDocumento_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_CodProduto_Final.GotFocus
        ' The same help-text pattern as the initial code field, for the end of the range.
        ComFocus(Me, txt_CodProduto_Final, "Número do Documento Final.", 0)
    End Sub

    Private Sub txt_NrDocumento_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CodProduto_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_CodProduto_Final.LostFocus
        SemFocus(Me, txt_CodProduto_Final, 1)
    End Sub

    Private Sub txt_Marca_GotFocus(sender As Object, e As EventArgs) Handles txt_Marca.GotFocus
        ComFocus(Me, txt_Marca, "Código da Marca.", 0)
    End Sub

    Private Sub txt_Marca_LostFocus(sender As Object, e As EventArgs) Handles txt_Marca.LostFocus
        SemFocus(Me, txt_Marca, 1)
    End Sub

    ''' <summary>
    ''' Pressing the key configured as Variaveis.Cd_Campo_Pesq opens the brand search exactly as a
    ''' click on btn_Marca would.
    ''' </summary>
    Private Sub txt_Marca_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Marca.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Marca_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Marca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Marca.KeyPress
        ' Brand and classification filter keys with Numeros, while the code range, subgroup, group
        ' and product use NumerosP.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Marca_Validating(sender As Object, e As CancelEventArgs) Handles txt_Marca.Validating
        Try
            ' Text equal to txt_DescCampo counts as unfilled. Validation exits without querying
            ' and without touching the label or the error marker.
            If txt_Marca.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Text that IsNumeric rejects, including an empty box, clears the label and the error
            ' and passes validation. An empty brand is therefore allowed.
            If IsNumeric(txt_Marca.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                ' DoEvents lets the status bar repaint with the wait message before the query
                ' blocks the UI thread.
                Application.DoEvents()
                Dim Tb As Recordset = New Recordset, Sql As String
                With Tb
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real number of rows. A
                    ' server-side cursor can report -1, which would break the zero check below.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only active brands (X_ATIVO = 1) match. The code is put into the SQL
                    ' unquoted, so it is compared as a number.
                    Sql = "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA WHERE CD_MARCA = " & txt_Marca.Text &
                          " AND (X_ATIVO = 1)"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb, Sql)
                    Sql = ""

                    ' Setting e.Cancel keeps focus in the brand box until a valid code is entered
                    ' or the text is no longer numeric.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nenhuma Marca com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first row's DS_MARCA is shown. The status bar keeps the wait
                        ' message, because nothing here resets it.
                        lbl_Marca.Text = Tb.Fields("DS_MARCA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Tb = Nothing
                End With
            Else
                lbl_Marca.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Brand and classification both open frm_PesqPadrao and differ only by the suffix added to
    ''' Variaveis.frm_Nome. Subgroup and group use their own search forms with the bare form name.
    ''' </summary>
    Private Sub btn_Marca_Click(sender As Object, e As EventArgs) Handles btn_Marca.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Marca"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Classificacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.GotFocus
        ' The same GotFocus and LostFocus pairing as the other lookup fields, with its own help
        ' text.
        ComFocus(Me, txt_Classificacao, "Código da Classificação do Material.", 0)
    End Sub

    Private Sub txt_Classificacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.LostFocus
        SemFocus(Me, txt_Classificacao, 1)
    End Sub

    Private Sub txt_Classificacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Classificacao.KeyDown
        Try
            ' The search key opens the classification search, the same as btn_Classificacao.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Classificacao_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Classificacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Classificacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Classificacao.Validating
        Try
            ' A placeholder match skips the lookup, as in the brand field.
            If txt_Classificacao.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Classificacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."
                Application.DoEvents()
                Dim Tb As Recordset = New Recordset, Sql As String
                With Tb
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Unlike brand, subgroup, group and product, this query has no X_ATIVO filter,
                    ' so any classification code in the table is accepted.
                    Sql = "SELECT DS_CLASSIFICACAO FROM DBO.TBL_MATERIAIS_CLASSIFICACAO WHERE CD_CLASSIFICACAO = " & txt_Classificacao.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb, Sql)
                    Sql = ""

                    ' A missing code sets the error text and cancels. A found code shows
                    ' DS_CLASSIFICACAO and clears the error.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Nenhuma Classificação com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Classificacao.Text = Tb.Fields("DS_CLASSIFICACAO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Tb = Nothing
                End With
            Else
                lbl_Classificacao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Classificacao_Click(sender As Object, e As EventArgs) Handles btn_Classificacao.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Classificacao"
            ' The search form is told which table to browse through the
            ' "frm_Materiais_Classificacao" argument.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Classificacao", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.GotFocus
        ' Subgroup and group pass 1 as the last ComFocus argument, while the other fields pass 0.
        ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.LostFocus
        SemFocus(Me, txt_SubGrupo, 1)
    End Sub

    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try
            ' The search key opens the subgroup search, the same as btn_SubGrupo.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_SubGrupo_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_Validating(sender As Object, e As CancelEventArgs) Handles txt_SubGrupo.Validating
        Try
            If txt_SubGrupo.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_SubGrupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                Application.DoEvents()
                Dim Tb As Recordset = New Recordset, Sql As String
                With Tb
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' CD_SUBGRUPO is selected as well, but only DS_SUBGRUPO is read. Inactive
                    ' subgroups are not found.
                    Sql = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text &
                          " AND (X_ATIVO = 1)"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb, Sql)
                    Sql = ""

                    ' As in the other lookups, a zero count flags the field and cancels, and
                    ' otherwise the description is shown and the error cleared.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Sub-Grupo com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_SubGrupo.Text = Tb.Fields("DS_SUBGRUPO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Tb = Nothing
                End With
            Else
                lbl_SubGrupo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click
        Try
            ' Unlike the brand and classification searches, the bare form name is stored here,
            ' because the subgroup has a dedicated search form.
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_GotFocus(sender As Object, e As EventArgs) Handles txt_Grupo.GotFocus
        ' Group help text, with the same ComFocus flag of 1 as the subgroup.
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
            ' The search key opens frm_PesqMateriais_Grupo through btn_Grupo_Click.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Grupo_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Grupo.Validating
        Try
            If txt_Grupo.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Grupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                Application.DoEvents()
                Dim Tb As Recordset = New Recordset, Sql As String
                With Tb
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The group lookup mirrors the subgroup one: active rows only, and only
                    ' DS_GRUPO is used.
                    Sql = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_MATERIAIS_GRUPO WHERE CD_GRUPO = " & txt_Grupo.Text &
                          " AND (X_ATIVO = 1)"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb, Sql)
                    Sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Grupo com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Grupo.Text = Tb.Fields("DS_GRUPO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Tb = Nothing
                End With
            Else
                lbl_Grupo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Grupo_Click(sender As Object, e As EventArgs) Handles btn_Grupo.Click
        Try
            ' Stores the bare form name, as the subgroup search does, before opening the dedicated
            ' group search form.
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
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
            ' The search key opens the product search, the same as btn_Produto.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Produto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Produto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto.Validating
        Try
            ' A placeholder match skips the lookup, as in the other fields.
            If txt_Produto.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Produto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()
                Dim Tb As Recordset = New Recordset, Sql As String
                With Tb
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' One value is tried three ways: as the numeric material code, as a quoted
                    ' barcode, and as a quoted identification code. Any of them matching an active
                    ' row is enough.
                    Sql = "SELECT DS_MATERIAL FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "')" &
                          " AND (X_ATIVO = 1)"

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb, Sql)
                    Sql = ""

                    ' The second lookup runs only when the default setting is True and the direct
                    ' lookup found nothing. The text returned by
                    ' Get_Materiais_Codigo_Identificacao is inserted inside the OR group, just
                    ' before the closing parenthesis, so it widens the same match.
                    If X_Pesquisa_Cod_Identificacao_Vinculado = True Then
                        If .RecordCount = 0 Then
                            ' An ADODB recordset cannot be reopened while open, and State 1 is
                            ' adStateOpen, so it is closed before the second query is issued.
                            If .State = 1 Then .Close()
                            Sql = "SELECT DS_MATERIAL FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ")" &
                                " AND (X_ATIVO = 1)"
                            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb, Sql)
                            Sql = ""
                        End If
                    End If

                    ' This count comes from whichever query ran last: the direct lookup, or the
                    ' wider one when it was needed.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' When several products match, for example a code that equals both one
                        ' material code and another product's barcode, only the first row's
                        ' description is shown.
                        lbl_Produto.Text = Tb.Fields("DS_MATERIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Tb = Nothing
                End With
            Else
                lbl_Produto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
