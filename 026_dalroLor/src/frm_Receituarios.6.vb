' Builds and edits an agrochemical prescription for a sales or other invoice launch. The load
' handler finds the calling form through the shared frm_Chamou variable and copies that form's
' launch code. It then reads the branch's responsible technician and its product-grouping flag,
' and generates the prescription from the matching invoice. Toolbar buttons only send the key
' configured for each action. The closing handler asks whether to save unsaved edits, and
' double-clicking a grid row opens that prescription through Localizar.
Imports System.ComponentModel
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa

Partial Public Class frm_Receituarios
    Inherits System.Windows.Forms.Form

    Private Sub frm_Receituarios_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Me.lbDescricaoModalidadeAplicacao.Text = ""
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Alinha_Header()
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)


            ' The recordset is bound to the shared connection with a client-side cursor before any
            ' step below uses TbReceituario.
            TbReceituario.ActiveConnection = CnBanco
            TbReceituario.CursorLocation = CursorLocationEnum.adUseClient
            _repositorio = New Mivorio.Empresarial.Repositorio.RepositorioBase()
            ' With no caller recorded, the form counts as its own caller. The value is copied to
            ' frm_Chamou_Receituario and then cleared, so a form opened later does not inherit it.
            If frm_Chamou = "" Then frm_Chamou = frm_Nome
            frm_Chamou_Receituario = frm_Chamou
            frm_Chamou = ""

            ' Only the two invoice forms supply a launch code; any other caller leaves
            ' CodigoLancamento and the label unchanged.
            Select Case frm_Chamou_Receituario
                Case "frm_Notas_Faturamento"
                    Me.CodigoLancamento = frm_Notas_Faturamento.lbl_Cod.Text
                    lbl_Lancamento.Text = frm_Notas_Faturamento.lbl_Cod.Text
                Case "frm_Outras_Notas"
                    Me.CodigoLancamento = frm_Outras_Notas.lbl_Cod.Text
                    lbl_Lancamento.Text = CodigoLancamento
            End Select
            Novo(0)
            ' Reads the technician code for the current branch (CD_FILIAL = Codigo_Filial)
            ' straight into the text box.
            txt_RespTecnico.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_RESPTECNICO", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial, "", "")

            ' Runs the field's own Validating handler only for a numeric code; the Cancel flag it
            ' may set is ignored here.
            If IsNumeric(txt_RespTecnico.Text) Then
                Dim Cancelevento As New CancelEventArgs
                txt_RespTecnico_Validating(Me, Cancelevento)
            End If

            ' The company repository is created before either generation call.
            _repositorioEmpresa = New EmpresaRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            If frm_Chamou_Receituario = "frm_Outras_Notas" Then
                lbl_Lancamento.Text = frm_Outras_Notas.lbl_Cod.Text
                ' The branch and technician codes are placed directly into the SQL text, and only
                ' active CREA prescription settings (X_INATIVA = 0) are read. The flag is stored
                ' before Gera_Receituario_Outras_Notas runs.
                X_Agrupa_Produtos_Cultura = retornarValorConsulta(Of Boolean)($"SELECT X_AGRUPA_PRODUTOS_CULTURA FROM TBL_EMPRESAS_FILIAIS_RECEITAS_CREA WHERE (CD_FILIAL = {frm_Outras_Notas.ed_Filial.Text}) AND CD_RESPONSAVEL = {txt_RespTecnico.Text} AND (X_INATIVA = 0)", False, False)
                Gera_Receituario_Outras_Notas()
            End If

            If frm_Chamou_Receituario = "frm_Notas_Faturamento" Then
                lbl_Lancamento.Text = frm_Notas_Faturamento.lbl_Cod.Text
                ' Same lookup as above, but using the branch shown on the sales-invoice form.
                X_Agrupa_Produtos_Cultura = retornarValorConsulta(Of Boolean)($"SELECT X_AGRUPA_PRODUTOS_CULTURA FROM TBL_EMPRESAS_FILIAIS_RECEITAS_CREA WHERE (CD_FILIAL = {frm_Notas_Faturamento.ed_Filial.Text}) AND CD_RESPONSAVEL = {txt_RespTecnico.Text} AND (X_INATIVA = 0)", False, False)
                Gera_Receituario_Notas_Faturamento()
            End If

            ' Desc_Observacoes is read only after the generation step has run.
            txt_Observacoes.Text = Desc_Observacoes

            Carrega_Grid_Itens()

        Catch ex As Exception
            ' An exception stops the remaining load steps and is reported together with this
            ' method's name.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the notes of every agrochemical material on one item of a launch, joined into a
    ''' single string. On an error it reports it and returns Nothing.
    ''' </summary>
    Private Function PesquisarDadosObservacoes(lancamento As Integer, codigoItem As Integer) As String

        Dim ObservacaoReceita As String

        Try
            Dim sql As New StringBuilder
            If lancamento <> -1 Then
                sql.AppendLine("SELECT ")
                ' Each note is prefixed with "; ", NULL notes become empty text, FOR XML PATH('')
                ' joins the rows, and STUFF removes the first character of the result.
                sql.AppendLine("STUFF((SELECT '; ' + ISNULL(DS_OBSERVACOES,'')")
                sql.AppendLine("FROM TBL_MATERIAIS_AGROTOXICOS")
                sql.AppendLine("JOIN TBL_NOTAS_FATURAMENTO_ITENS")
                sql.AppendLine("ON TBL_MATERIAIS_AGROTOXICOS.CD_MATERIAL = TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL")
                sql.AppendLine($"WHERE CD_LANCAMENTO = {lancamento} AND CD_ITEM ={codigoItem}")
                sql.AppendLine("FOR Xml PATH('')), 1, 1, '') [Observacoes]")
            End If

            ' FOR XML encodes carriage returns as &#x0D;, so they are stripped. The ?. keeps a
            ' Nothing result from raising an error.
            ObservacaoReceita = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(sql.ToString())?.Replace("&#x0D;", "")

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try

        Return ObservacaoReceita
    End Function
    ''' <summary>
    ''' Opens the application-mode search only when at least one active mode exists; otherwise it
    ''' just leaves the description label empty.
    ''' </summary>
    Private Sub ChamarFormularioModalidadeAplicacao()
        Me.lbDescricaoModalidadeAplicacao.Text = ""

        Dim achou = retornarValorConsulta(Of Integer)("SELECT COUNT(CD_ID) FROM TBL_MODALIDADE_APLICACAO WHERE X_ATIVO = 1", 0, False)

        If achou > 0 Then
            ' Reset before the search so a selection left over from an earlier search cannot fill
            ' the fields.
            SelecionouRegistroPesquisa = False

            ChamarFormularioPesquisa(False)

            If SelecionouRegistroPesquisa Then
                ' Fills the description label and txtModalidade from the record chosen in the
                ' search (Codigo_Pesquisado).
                BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_MODALIDADE_APLICACAO", lbDescricaoModalidadeAplicacao, txtModalidade, "DS_MODALIDADE", "CD_ID", "", True, False)
            End If
        End If
    End Sub


    Private Sub frm_Receituarios_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The save prompt and error check run only for users with edit permission. A disabled
            ' Edit button means the form is currently being edited.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not Me.btn_Editar.Enabled Then
                    ' The style values add up to Yes/No/Cancel buttons: AbortRetryIgnore (2) plus
                    ' OkCancel (1) gives 3. Question (32) adds the icon, and DefaultButton3 (512)
                    ' makes Cancel the default.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            ' After saving, control falls through to the error-provider check
                            ' below, which can still keep the form open.
                            Gravar(0)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            ' Exit Sub skips the error check so the close stays cancelled.
                            Exit Sub
                        Case MsgBoxResult.No
                            ' Clearing the errors first keeps the check below from blocking a
                            ' close the user chose to discard. When the MDI parent is closing, the
                            ' form is disposed directly.
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' A True result from Verifica_ErrorProvider keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Produto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub
    Private Sub txt_Produto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub
    Private Sub txt_Produto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Each typed character is passed to Numeros as its character code and replaced by the code
        ' it returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub btn_Novo_Click(sender As Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Wraps the configured key name in braces for SendKeys; a name such as F2 is sent as
            ' {F2}.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Stores this form's name in frm_Chamou, the same variable the load handler reads and
            ' clears, before sending the search key.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Quantidade_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Quantidade.GotFocus
        Call ComFocus(Me, txt_Quantidade, "Informe a Quantidade.", 0)
    End Sub
    Private Sub txt_Quantidade_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Quantidade.LostFocus
        Call SemFocus(Me, txt_Quantidade, 1)
    End Sub
    Private Sub dgv_Detalhamento_DoubleClick(sender As System.Object, e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try

            ' An empty grid has no current row, so the handler returns before reading it.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' The prescription code and row index are set before Localizar, which runs with
            ' Codigo_Pesquisado and Linha_Atual already filled.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_RECEITUARIO").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
End Class
