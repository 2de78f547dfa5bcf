' Part of the notes form. It turns codes typed into text boxes into names shown in labels, reads
' per-document-type settings from TBL_TIPO_DOCUMENTOS, and prepares the form for a new record.
' Novo may first save the pending record through Gravar, and it stops if that save leaves Salvar
' enabled. Otherwise it resets FormaEmissaoTerceiros and reformats the fields and buttons. Both
' document-type lookups take their code from txt_TipoDoc.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Entidades
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports dalroLor.Funcoes

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Busca a descrição do código informado e exibe no label correspondente.
    ''' </summary>
    ''' <param name="codigoEntidade">Código selecionado para a Entidade.</param>
    Private Sub ObterDescricaoEntidadeIntermediador(codigoEntidade As String)
        ' CInt throws on an empty or non-numeric code, and this method has no handler. When no
        ' entity is found, neither label is changed.
        Dim entidade As Mivorio.Empresarial.Entities.Entidades.Entidade = _entidadeRepositorio.ObterEntidade(CInt(codigoEntidade))
        ' The intermediator box is tested first, so if both boxes hold the same code, only
        ' lblEntidadeIntermediador is filled.
        If Not IsNothing(entidade) And codigoEntidade = txtEntidadeIntermediador.Text Then
            lblEntidadeIntermediador.Text = entidade.Nome
        ElseIf Not IsNothing(entidade) And codigoEntidade = txtIntermediadorPagador.Text Then
            lblIntermediadorPagador.Text = entidade.Nome
        End If
    End Sub

    ''' <summary>
    ''' Busca a descrição do código informado e exibe no label correspondente.
    ''' </summary>
    ''' <param name="codigoObra">Código selecionado para a Obra.</param>
    Private Sub ObterDescricaoObra(codigoObra As String)
        Try
            If codigoObra <> "" Then
                ' The lookup reads txtObra itself, not the parameter. The parameter only decides
                ' between looking up and clearing.
                BuscarNome(txtObra, lblObra, "TBL_OBRAS", "DS_OBRA", "CD_OBRA", "")
            Else
                lblObra.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)
        End Try
    End Sub

    Private Function BuscarTipoDocumentoDevolucao() As Integer
        Dim codigoTipoDocumento As Long
        ' On non-numeric text, TryParse leaves codigoTipoDocumento at 0, so the query then asks
        ' for document type 0.
        Long.TryParse(txt_TipoDoc.Text, codigoTipoDocumento)
        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT CD_TIPO_DEVOLUCAO FROM TBL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = {codigoTipoDocumento}")
    End Function

    Private Sub Novo(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            ' Comando 0 does nothing while btn_Novo is disabled. When btn_Editar is disabled, it
            ' offers to save before clearing.
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then
                    Exit Sub
                End If

                If Not btn_Editar.Enabled Then
                    ' 4 + 32 shows Yes/No buttons with a question icon.
                    If MsgBox("Salvar Registro?", 4 + 32, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                        ' A save that failed leaves Salvar enabled; the input is kept on screen.
                        If btn_Salvar.Enabled Then Exit Sub
                    End If
                End If
            End If

            'Verifica se Cliente Foi Informado
            If txt_Entidade.Text <> "" Then
                _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega, btnEnderecoEntrega, pnlEnderecoEntrega, CInt(txt_Entidade.Text), False, Nothing)
            End If

            If Comando = 2 Then
                ' With Comando 2, TbNotaEmitida is closed when its State is 1, before the fields
                ' are reset.
                If TbNotaEmitida.State = 1 Then
                    TbNotaEmitida.Close()
                End If
            End If

            ' The flag starts as False for every new record, whatever the previous record held.
            FormaEmissaoTerceiros = False
            Procedures.Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' This runs before the generic error report, and both run for the same exception.
            TrataErroDevolucaoRapida(ex)

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)
        End Try
    End Sub

    Private Function IsFormaEmissaoTerceiros() As Boolean
        ' Non-numeric text returns False without running the query. The result is True only when
        ' NR_FORMA_EMISSAO equals 1.
        Return If(IsNumeric(Me.txt_TipoDoc.Text), retornarValorConsulta(Of Long)($"SELECT NR_FORMA_EMISSAO FROM TBL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = {Me.txt_TipoDoc.Text}", 0, False) = 1, False)
    End Function

End Class
