''' <summary>
''' Search of the document types (SEL_TIPO_DOCUMENTOS). The chosen type goes back to the screen
''' named in frm_Nome (its txt_TipoDoc and lbl_TipoDoc, or the pair of the key's suffix), to the
''' registration of document types through Codigo_Pesquisado, to every caller through
''' codigos_Pesquisados, and to whoever listens to SelecionarConcluido.
''' </summary>
Public Class frm_PesqTipo_Documentos

    ''' <summary>
    ''' Uses frm_PesqPadrao's handler type, so listeners receive the same dictionary with the keys
    ''' "cod" and "desc".
    ''' </summary>
    Public Event SelecionarConcluido As frm_PesqPadrao.SelecionarConcluidoEventHandler

    Private Sub frm_PesqTipo_Documentos_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The list fills as soon as the form opens; with an empty box the pattern is "%%", which
        ' matches every non-null description.
        Pesquisar()
    End Sub

    Private Sub Pesquisar()
        Try
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()
            ' The typed text goes in as a parameter wrapped in % on both sides, so typing "ent"
            ' matches any description containing "ent".
            dgv_Pesquisa.DataSource = Tabela_Recordset(Executar_Consulta(
                "SELECT CD_TIPODOCUMENTO, DS_TIPODOCUMENTO FROM DBO.SEL_TIPO_DOCUMENTOS WHERE DS_TIPODOCUMENTO LIKE ? ORDER BY DS_TIPODOCUMENTO",
                "%" & txt_Pesquisa.Text.Trim() & "%"))
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Pesquisa_TextChanged(sender As Object, e As EventArgs) Handles txt_Pesquisa.TextChanged
        ' Every keystroke re-runs the query against the database.
        Pesquisar()
    End Sub

    Private Sub Preencher(ByVal Codigo As TextBox, ByVal Descricao As Label, ByVal Cd As String, ByVal Ds As String)
        Codigo.Text = Cd
        Descricao.Text = Ds
        ' After code and description are written, Provider_Erro is called with an empty message
        ' for the code field.
        Provider_Erro(frm_Principal.ErrorProvider, Codigo, "", ErrorIconAlignment.MiddleLeft)
    End Sub

    Private Sub Selecionar()
        Try
            ' With no current row nothing is returned and the form stays open.
            If dgv_Pesquisa.CurrentRow Is Nothing Then Exit Sub

            ' CStr throws on a DBNull cell; the Catch reports it and the form stays open.
            Dim Cd As String = CStr(dgv_Pesquisa.CurrentRow.Cells("CD_TIPODOCUMENTO").Value)
            Dim Ds As String = CStr(dgv_Pesquisa.CurrentRow.Cells("DS_TIPODOCUMENTO").Value)

            ' frm_Nome chooses the destination. Each case writes into the default instance of a
            ' form. Some keys are a form name plus a suffix such as _DevolucaoRapida, _Entrada or
            ' _Devolucao, which picks one of several pairs on the same form.
            Select Case frm_Nome
                Case "frm_Tipo_Documentos"
                    ' CLng needs a numeric code; a non-numeric one throws and the Catch reports it
                    ' before anything is raised or closed.
                    Codigo_Pesquisado = CLng(Cd)
                Case "frm_Tipo_Embalagem"
                    Preencher(frm_Tipo_Embalagem.txt_TipoDoc, frm_Tipo_Embalagem.lbl_TipoDoc, Cd, Ds)
                Case "frm_Importar_Lancamentos"
                    Preencher(frm_Importar_Lancamentos.txt_TipoDoc, frm_Importar_Lancamentos.lbl_TipoDoc, Cd, Ds)
                Case "frm_Grade_Tributaria_Manutencao"
                    Preencher(frm_Grade_Tributaria_Manutencao.txt_TipoDoc, frm_Grade_Tributaria_Manutencao.lbl_TipoDoc, Cd, Ds)
                Case "frm_Grade_Tributaria_Itens"
                    Preencher(frm_Grade_Tributaria_Itens.txt_TipoDoc, frm_Grade_Tributaria_Itens.lbl_TipoDoc, Cd, Ds)
                Case "frm_Historico_Clientes"
                    Preencher(frm_Historico_Clientes.txt_TipoDoc, frm_Historico_Clientes.lbl_TipoDoc, Cd, Ds)
                Case "frm_Importar_Conferencia_Estoque"
                    Preencher(frm_Importar_Conferencia_Estoque.txt_TipoDoc, frm_Importar_Conferencia_Estoque.lbl_TipoDoc, Cd, Ds)
                Case "frm_Notas_Faturamento_Configuracoes"
                    Preencher(frm_Notas_Faturamento_Configuracoes.txt_TipoDoc, frm_Notas_Faturamento_Configuracoes.lbl_TipoDoc, Cd, Ds)
                Case "frm_Notas_Faturamento_Configuracoes_DevolucaoRapida"
                    ' This pair uses other control names and is set directly, without Preencher's
                    ' Provider_Erro call.
                    frm_Notas_Faturamento_Configuracoes.txtTipoDocumento.Text = Cd
                    frm_Notas_Faturamento_Configuracoes.lblTipoDocumento.Text = Ds
                Case "frm_Tipo_Pedido"
                    Preencher(frm_Tipo_Pedido.txt_TipoDoc, frm_Tipo_Pedido.lbl_TipoDoc, Cd, Ds)
                Case "frm_Rel_Fiscal"
                    Preencher(frm_Rel_Fiscal.txt_TipoDoc, frm_Rel_Fiscal.lbl_TipoDoc, Cd, Ds)
                Case "frm_Importar_NFCom"
                    Preencher(frm_Importar_NFCom.txt_TipoDoc, frm_Importar_NFCom.lbl_TipoDoc, Cd, Ds)
                Case "frmRelatorioGeralCompras"
                    ' Same direct write as above, for the other control names on this report
                    ' screen.
                    frmRelatorioGeralCompras.txtTipoDocumento.Text = Cd
                    frmRelatorioGeralCompras.lblTipoDocumento.Text = Ds
                Case "frm_Importar_NFe_Outras_Notas"
                    Preencher(frm_Importar_NFe_Outras_Notas.txt_TipoDoc, frm_Importar_NFe_Outras_Notas.lbl_TipoDoc, Cd, Ds)
                Case "frm_Importar_NFe"
                    Preencher(frm_Importar_NFe.txt_TipoDoc, frm_Importar_NFe.lbl_TipoDoc, Cd, Ds)
                Case "frm_Impressao_Coletiva_Notas_Fiscais"
                    Preencher(frm_Impressao_Coletiva_Notas_Fiscais.txt_TipoDoc, frm_Impressao_Coletiva_Notas_Fiscais.lbl_TipoDoc, Cd, Ds)
                Case "frm_Ordem_Servico_Configuracoes_Entrada"
                    Preencher(frm_Ordem_Servico_Configuracoes.txt_TipoDoc_Entrada, frm_Ordem_Servico_Configuracoes.lbl_TipoDoc_Entrada, Cd, Ds)
                Case "frm_Ordem_Servico_Configuracoes_Devolucao"
                    Preencher(frm_Ordem_Servico_Configuracoes.txt_TipoDoc_Devolucao, frm_Ordem_Servico_Configuracoes.lbl_TipoDoc_Devolucao, Cd, Ds)
                Case "frm_CME"
                    Preencher(frm_CME.txt_TipoDoc, frm_CME.lbl_TipoDoc, Cd, Ds)
                Case "frm_Materiais_Atualiza_Estoque_Minimo_Filial"
                    Preencher(frm_Materiais_Atualiza_Estoque_Minimo_Filial.txt_TipoDoc, frm_Materiais_Atualiza_Estoque_Minimo_Filial.lbl_TipoDoc, Cd, Ds)
                Case Else
                    ' Any other open screen frm_Nome names has the same pair (frm_Outras_Notas, frm_Importar_NFCe).
                    Dim Chamou As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot Me AndAlso f.Name = frm_Nome)
                    ' With no matching open form, Campo is an empty array, so the pair is skipped.
                    Dim Campo() As Control = If(Chamou Is Nothing, New Control() {}, Chamou.Controls.Find("txt_TipoDoc", True))
                    ' Only txt_TipoDoc is checked first; lbl_TipoDoc is then looked up on the same
                    ' form, and both are cast to TextBox and Label for Preencher.
                    If Campo.Length > 0 Then Preencher(CType(Campo(0), TextBox), CType(Chamou.Controls.Find("lbl_TipoDoc", True)(0), Label), Cd, Ds)
            End Select

            ' Callers that read the code afterwards (frmManutencaoTabelasContabeis, frmRelatorioGeralCompras).
            codigos_Pesquisados = Cd

            ' Set for every caller, whether or not a case above matched frm_Nome.
            SelecionouRegistroPesquisa = True
            ' Raised before Close, so listeners get the code and description while this form is
            ' still open.
            RaiseEvent SelecionarConcluido(New Dictionary(Of String, String) From {{"cod", Cd}, {"desc", Ds}})

            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Selecionar_Click(sender As Object, e As EventArgs) Handles btn_Selecionar.Click
        Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Selecionar()
    End Sub

    Private Sub frm_PesqTipo_Documentos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Enter selects only while the grid has focus, so Enter typed in txt_Pesquisa does not
        ' select.
        If e.KeyCode = Keys.Enter AndAlso dgv_Pesquisa.Focused Then
            e.Handled = True
            Selecionar()
        ElseIf e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
