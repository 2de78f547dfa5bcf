' Builds the filter panel of the multiple-quote purchase screen. On load it reads permissions,
' form settings, e-mail settings and the purchase configuration flag X_Gravar_Enviar_Email. It
' then deletes the current user's rows from TMP_COMPRAS_COTACAO_MULTIPLA and resolves an
' IEnvioEmailServico from the Ninject kernel. Each filter field repeats one pattern: GotFocus and
' LostFocus call ComFocus and SemFocus, KeyPress rewrites the typed character, and the
' Cd_Campo_Pesq key opens the field's search form. Validating looks the typed code up with ADO and
' cancels the focus change when nothing matches. The Executar button hands off to
' Atualiza_Produtos.
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Interfaces

Partial Public Class frm_Compras_Cotacao_Multipla
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs nothing itself: it wraps the key name that Busca_Descricao_Tecla returns for Cd_InfoTab
    ''' in braces and sends it with SendKeys. Whatever handles that key on the active window then
    ''' does the work.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            ' Every handler reports the same way: the exception text, then "Natureza do Evento:"
            ' and the running method's name taken by reflection, together with the form's Name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same keystroke route as btn_Informacao_Click, here with the key stored in Cd_Sair.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The steps run strictly in order inside one Try. An exception at any step skips every later
    ''' step, including the temporary-table delete and the resolution of _envioEmailServico.
    ''' </summary>
    Private Sub frm_Compras_Cotacao_Multipla_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Get_Configuracao_Email()

            Get_Email_Usuario()

            Dim ds As New DataSet

            ds = Get_Configuracoes_Compras()

            ' Both the table count and the row count are checked before Rows(0) is read. An empty
            ' result leaves X_Gravar_Enviar_Email at whatever value it already had.
            If Not ds.Tables.Count <= 0 Then
                If ds.Tables(0).Rows.Count > 0 Then
                    ' The flag comes from the column's text, so "True", "False", "1" and "0" all
                    ' convert. A null column leaves the flag at its default, like a missing row.
                    If Not IsDBNull(ds.Tables(0).Rows(0)("X_GRAVAR_EMAIL_COTACAO_MULTIPLA")) Then
                        ' Text that CBool cannot convert throws here and lands in the Catch. The
                        ' alignment calls, the delete and the service lookup below are then
                        ' skipped.
                        X_Gravar_Enviar_Email = CBool(ds.Tables(0).Rows(0)("X_GRAVAR_EMAIL_COTACAO_MULTIPLA").ToString)
                    End If
                End If
            End If

            'Alinhamento 
            Cria_TxtFoco(Me)
            Alinha_Header()

            'DELETANDO ITENS DA TABELA TEMPORARIA 
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_COMPRAS_COTACAO_MULTIPLA WHERE CD_USUARIO = " & CStr(Codigo_Usuario))

            ' Resolved as the last step of Load, so an exception earlier in Load leaves
            ' _envioEmailServico unassigned.
            _envioEmailServico = IoC.Kernel.Get(Of IEnvioEmailServico)()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Calls Atualiza_Produtos directly without a Try of its own, so that method's exceptions are
    ''' not reported through Trata_Erros here.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Atualiza_Produtos()
    End Sub

#Region "Produto"

    ''' <summary>
    ''' The Handles clause binds this handler to txt_CodProduto_Inicial, whatever the method is
    ''' named. It passes the prompt text and 0 as ComFocus's last argument, while the sub-group and
    ''' group fields pass 1.
    ''' </summary>
    Private Sub txt_NrDocumento_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_CodProduto_Inicial.GotFocus
        ComFocus(Me, txt_CodProduto_Inicial, "Número do Documento Inicial.", 0)
    End Sub

    Private Sub txt_NrDocumento_Inicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodProduto_Inicial.KeyPress
        ' The typed character's code goes through NumerosP, and the character for the returned
        ' code replaces the keystroke. The range, sub-group, group and product fields use
        ' NumerosP, while the brand and classification fields use Numeros.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_CodProduto_Inicial.LostFocus
        SemFocus(Me, txt_CodProduto_Inicial, 1)
    End Sub

    ''' <summary>
    ''' Copies the initial code into the final box, so typing 150 here gives the range 150 to 150
    ''' until the user edits the final code. When the text equals txt_DescCampo, the copy is skipped
    ''' and the final box keeps its text.
    ''' </summary>
    Private Sub txt_NrDocumento_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CodProduto_Inicial.Validating

        If txt_CodProduto_Inicial.Text <> txt_DescCampo Then
            txt_CodProduto_Final.Text = txt_CodProduto_Inicial.Text
        End If

    End Sub

    ''' <summary>
    ''' Final end of the code range. It uses the same prompt/filter pattern as the initial box, with
    ''' no Validating handler of its own.
    ''' </summary>
    Private Sub txt_NrDocumento_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_CodProduto_Final.GotFocus
        ComFocus(Me, txt_CodProduto_Final, "Número do Documento Final.", 0)
    End Sub

    Private Sub txt_NrDocumento_Final_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodProduto_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_CodProduto_Final.LostFocus
        SemFocus(Me, txt_CodProduto_Final, 1)
    End Sub

#End Region

#Region "Marca"

    Private Sub txt_Marca_GotFocus(sender As Object, e As EventArgs) Handles txt_Marca.GotFocus
        ComFocus(Me, txt_Marca, "Código da Marca.", 0)
    End Sub

    Private Sub txt_Marca_LostFocus(sender As Object, e As EventArgs) Handles txt_Marca.LostFocus
        SemFocus(Me, txt_Marca, 1)
    End Sub

    ''' <summary>
    ''' Pressing the key in Cd_Campo_Pesq calls the button's Click handler directly, passing the
    ''' KeyEventArgs as plain EventArgs, so keyboard and mouse open the same search.
    ''' </summary>
    Private Sub txt_Marca_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Marca.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Marca_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Marca_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Marca.KeyPress
        ' Uses Numeros rather than NumerosP; the classification field does the same.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Text equal to txt_DescCampo exits with nothing changed. Numeric text is looked up: no match
    ''' shows an error and sets e.Cancel, which keeps focus in the box, while a match fills
    ''' lbl_Marca and clears the error. Non-numeric text, including an empty box, clears the label
    ''' and the error and lets focus leave.
    ''' </summary>
    Private Sub txt_Marca_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Marca.Validating
        Try
            If txt_Marca.Text = txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Marca.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                    ' DoEvents lets the status-bar text repaint before the query blocks the UI
                    ' thread.
                    Application.DoEvents()
                    Dim tabela As New Recordset
                    With tabela
                        Dim SQL As String
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes RecordCount return the real row count. A
                        ' default server-side forward-only cursor can report -1, and the zero test
                        ' below would then miss an empty result.
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' Only active brands (X_ATIVO = 1) match, so an inactive code fails
                        ' validation the same way as an unknown one.
                        SQL = "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA WHERE CD_MARCA = " & txt_Marca.Text & " AND (X_ATIVO = 1)"
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, tabela, SQL)
                        SQL = String.Empty
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nenhuma Marca com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' If DS_MARCA is null, CStr throws; the Catch then reports the error
                            ' without setting e.Cancel.
                            lbl_Marca.Text = CStr(.Fields("DS_MARCA").Value)
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    tabela = Nothing
                Else
                    ' Only this branch clears the description; a lookup with no match leaves the
                    ' previous lbl_Marca text in place.
                    lbl_Marca.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The brand and classification lookups both open frm_PesqPadrao, so each sets a different
    ''' suffix on frm_Nome ("_Marca", "_Classificacao") before the search form opens. The sub-group,
    ''' group and product lookups use their own search forms and set frm_Nome to the bare Name.
    ''' </summary>
    Private Sub btn_Marca_Click(sender As Object, e As EventArgs) Handles btn_Marca.Click
        Try
            frm_Nome = Name & "_Marca"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Classificação"

    Private Sub txt_Classificacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.GotFocus
        ComFocus(Me, txt_Classificacao, "Código da Classificação do Material.", 0)
    End Sub

    Private Sub txt_Classificacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.LostFocus
        SemFocus(Me, txt_Classificacao, 1)
    End Sub

    Private Sub txt_Classificacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Classificacao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Classificacao_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Classificacao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the brand validation flow step for step: cancel on no match, label filled on a
    ''' match, label cleared on non-numeric text.
    ''' </summary>
    Private Sub txt_Classificacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Classificacao.Validating
        Try
            If txt_Classificacao.Text = txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Classificacao.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."
                    Application.DoEvents()
                    Dim tabela As New Recordset
                    With tabela
                        Dim SQL As String
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' Unlike the brand, sub-group and group queries, this one has no X_ATIVO
                        ' filter, so inactive classifications still validate.
                        SQL = "SELECT DS_CLASSIFICACAO FROM DBO.TBL_MATERIAIS_CLASSIFICACAO WHERE CD_CLASSIFICACAO = " & txt_Classificacao.Text
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, tabela, SQL)
                        SQL = String.Empty
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Nenhuma Classificação com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' A null DS_CLASSIFICACAO makes CStr throw, which goes to Trata_Erros
                            ' and leaves e.Cancel unset.
                            lbl_Classificacao.Text = CStr(.Fields("DS_CLASSIFICACAO").Value)
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    tabela = Nothing
                Else
                    lbl_Classificacao.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The "_Classificacao" suffix separates this call from the brand lookup, which opens the same
    ''' frm_PesqPadrao.
    ''' </summary>
    Private Sub btn_Classificacao_Click(sender As Object, e As EventArgs) Handles btn_Classificacao.Click
        Try
            frm_Nome = Name & "_Classificacao"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Classificacao", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Sub-Grupo"

    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.GotFocus
        ' Passes 1 as ComFocus's last argument, as the group field does; the other fields pass 0.
        ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.LostFocus
        SemFocus(Me, txt_SubGrupo, 1)
    End Sub

    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        ' Filtered through NumerosP, like the product fields, rather than Numeros.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_SubGrupo_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup-and-cancel flow as the brand field, run against TBL_MATERIAIS_SUBGRUPO.
    ''' </summary>
    Private Sub txt_SubGrupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating
        Try
            If txt_SubGrupo.Text = txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_SubGrupo.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                    Application.DoEvents()
                    Dim tabela As New Recordset
                    With tabela
                        Dim SQL As String
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' CD_SUBGRUPO is selected alongside the description, but only DS_SUBGRUPO
                        ' is read below. The X_ATIVO = 1 condition rejects inactive sub-groups.
                        SQL = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text & " AND (X_ATIVO = 1)"
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, tabela, SQL)
                        SQL = String.Empty
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Sub-Grupo com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_SubGrupo.Text = CStr(.Fields("DS_SUBGRUPO").Value)
                            Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    tabela = Nothing
                Else
                    lbl_SubGrupo.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the dedicated frm_PesqMateriais_SubGrupo with frm_Nome set to the form's Name, no
    ''' suffix.
    ''' </summary>
    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click
        Try
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Grupo"

    Private Sub txt_Grupo_GotFocus(sender As Object, e As EventArgs) Handles txt_Grupo.GotFocus
        ComFocus(Me, txt_Grupo, "Código do Grupo.", 1)
    End Sub

    Private Sub txt_Grupo_LostFocus(sender As Object, e As EventArgs) Handles txt_Grupo.LostFocus
        SemFocus(Me, txt_Grupo, 1)
    End Sub

    Private Sub txt_Grupo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Grupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Grupo_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup-and-cancel flow as the sub-group field, run against TBL_MATERIAIS_GRUPO.
    ''' </summary>
    Private Sub txt_Grupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Try
            If txt_Grupo.Text = txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Grupo.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                    Application.DoEvents()
                    Dim tabela As New Recordset
                    With tabela
                        Dim SQL As String
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' Only active groups (X_ATIVO = 1) match; an inactive code gets the same
                        ' "Nenhum Grupo" error as an unknown one.
                        SQL = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_MATERIAIS_GRUPO WHERE CD_GRUPO = " & txt_Grupo.Text & " AND (X_ATIVO = 1)"
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, tabela, SQL)
                        SQL = String.Empty
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Grupo com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Grupo.Text = CStr(.Fields("DS_GRUPO").Value)
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    tabela = Nothing
                Else
                    lbl_Grupo.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens frm_PesqMateriais_Grupo with frm_Nome set to the bare Name, as the sub-group and
    ''' product lookups do.
    ''' </summary>
    Private Sub btn_Grupo_Click(sender As Object, e As EventArgs) Handles btn_Grupo.Click
        Try
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Produto"

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        ' Single product filter, separate from the code range at the top. It passes 0 to ComFocus
        ' and filters keys with NumerosP.
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same validation flow as the other lookups, but it reads from SEL_MATERIAIS. The query adds
    ''' no X_ATIVO condition, so any row SEL_MATERIAIS returns for the code passes.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating

        Try
            If txt_Produto.Text = txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Produto.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                    Application.DoEvents()
                    Dim tabela As New Recordset
                    With tabela
                        Dim SQL As String
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        SQL = "SELECT DS_MATERIAL FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = " & txt_Produto.Text
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, tabela, SQL)
                        SQL = String.Empty
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' A null DS_MATERIAL makes CStr throw; the error is reported and focus
                            ' is not held in the box.
                            lbl_Produto.Text = CStr(.Fields("DS_MATERIAL").Value)
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    tabela = Nothing
                Else
                    lbl_Produto.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens frm_PesqMateriais with frm_Nome set to the bare form Name before the search form is
    ''' shown.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click

        Try
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

#End Region


End Class
