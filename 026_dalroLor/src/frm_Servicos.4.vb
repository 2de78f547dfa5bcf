' Maintains service records, which are stored as material rows keyed by CD_MATERIAL, and reads
' branch settings from TBL_EMPRESAS_FILIAIS. The text in txt_Codigo decides each action: a numeric
' code means a saved record, and any other text means a record not yet saved. The report, cancel
' and delete actions branch on that test. Button state set by Controla_Botoes and read from
' btn_Editar and btn_Excluir gates editing and deletion.
Imports System.Text

Partial Class frm_Servicos
    Inherits System.Windows.Forms.Form

#Region "DESIGNER"

#End Region

    ''' <summary>
    ''' Joins cities to entities to branches and returns the CD_RAIS of the city linked to branch
    ''' Codigo_Filial; the query runs through retornarValorConsulta as a String, with String.Empty
    ''' as the second argument.
    ''' </summary>
    Private Function ObterCodigoRaizMunicipio() As String

        Dim builder As StringBuilder = New StringBuilder

        builder.AppendLine("SELECT CD_RAIS FROM TBL_ENDERECO_CIDADES ")
        builder.AppendLine("INNER JOIN TBL_ENTIDADES ON TBL_ENTIDADES.CD_CIDADE = TBL_ENDERECO_CIDADES.CD_CIDADE ")
        ' Codigo_Filial is inlined into the SQL text as it stands, so it must hold a plain numeric
        ' value for the WHERE clause to parse.
        builder.AppendLine($"INNER JOIN TBL_EMPRESAS_FILIAIS ON TBL_EMPRESAS_FILIAIS.CD_ENTIDADE = TBL_ENTIDADES.CD_ENTIDADE WHERE TBL_EMPRESAS_FILIAIS.CD_FILIAL = {Codigo_Filial}")

        Return retornarValorConsulta(Of String)(builder.ToString, String.Empty, False)

    End Function

    ''' <summary>
    ''' Loads the branch's setting for decimal places of unit value into
    ''' Numero_Casas_Decimais_VlVenda, filtering by both branch and company codes.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Try
            Dim TbConfiguracao_Filial As ADODB.Recordset
            Dim DataSQL As String

            TbConfiguracao_Filial = New ADODB.Recordset
            With TbConfiguracao_Filial
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                DataSQL = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbConfiguracao_Filial, DataSQL)
                DataSQL = String.Empty

                ' A non-numeric field, such as a Null, leaves Numero_Casas_Decimais_VlVenda at
                ' whatever value it already had.
                If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then Numero_Casas_Decimais_VlVenda = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value

                .Close()

                TbConfiguracao_Filial = Nothing

            End With

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Relatorio()

        Try

            ' A non-numeric code means the record is unsaved, so it is saved first; if the code is
            ' still not numeric after Gravar, the save did not produce a code and the report is
            ' skipped.
            If Not IsNumeric(txt_Codigo.Text) Then

                Gravar(0)

                If Not IsNumeric(txt_Codigo.Text) Then Exit Sub

            Else

                ' The save prompt appears only when the user may alter records, editing is in
                ' progress (btn_Editar disabled), and ObterPermitirCodigoIdentificacaoDuplicado
                ' returns True.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If ObterPermitirCodigoIdentificacaoDuplicado() Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            End If
                        End If
                    End If
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            ' Lets the status text repaint before report setup blocks the interface.
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Limits the report to the current record, e.g. code 42 yields
            ' "{SEL_MATERIAIS.CD_MATERIAL} = 42".
            Ds_Formula_Relatorio = "{SEL_MATERIAIS.CD_MATERIAL} = " & txt_Codigo.Text
            Centra_Relatorio("rel_Servicos.lay", "RELAÇÃO DE SERVIÇOS CADASTRADOS.", "Relatório de Serviços Cadastrados", Nothing, "", 0)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Alterar()

        Try

            ' The disabled edit button doubles as the guard against entering edit mode twice.
            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Cancelar()

        Try

            ' A saved record is reloaded from the database through Localizar with
            ' Codigo_Pesquisado, discarding edits; an unsaved one is cleared with Type_Cast and
            ' the buttons reset to state 1.
            If IsNumeric(txt_Codigo.Text) Then
                Codigo_Pesquisado = txt_Codigo.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(txt_Codigo.Text) Then

                ' DefaultButton2 makes "No" the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Serviço : " & txt_Servico.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                ' Records with stock movement reported by Get_Kardex are never deleted.
                If Get_Kardex(Me, txt_Codigo.Text) Then
                    MsgBox("Impossível Excluir! O Produto Atual Possui Movimentação no Estoque.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' The deletions below remove dependent rows (documents, technical sheet,
                ' suppliers, generics, stock by warehouse and lot, stock) before the TBL_MATERIAIS
                ' row itself.
                Loading_Inicia(False)

                'Bliblioteca de Arquivos
                Deleta_Dados("TBL_BIBLIOTECA_DOCUMENTOS", "(DS_FORM = '" & Me.Name & "' AND CD_REFERENCIA = " & txt_Codigo.Text & ")")

                'Ficha Tecnica
                Deleta_Dados("TBL_MATERIAIS_FICHA_TECNICA", "(CD_MATERIAL = " & txt_Codigo.Text & ")")
                'Fornecedor
                Deleta_Dados("TBL_MATERIAIS_FORNECEDOR", "(CD_MATERIAL = " & txt_Codigo.Text & ")")
                'Genericos
                Deleta_Dados("TBL_MATERIAIS_GENERICO", "(CD_MATERIAL = " & txt_Codigo.Text & ")")
                'Estoque
                Deleta_Dados("TBL_MATERIAIS_ESTOQUE_ALMOXARIFADO", "(CD_MATERIAL = " & txt_Codigo.Text & ")")
                'Estoque Por Lote
                Deleta_Dados("TBL_MATERIAIS_ESTOQUE_LOTES", "(CD_MATERIAL = " & txt_Codigo.Text & ")")
                'Estoque 
                Deleta_Dados("TBL_MATERIAIS_ESTOQUE", "(CD_MATERIAL = " & txt_Codigo.Text & ")")
                'Materiais
                Deleta_Dados("TBL_MATERIAIS", "(CD_MATERIAL = " & txt_Codigo.Text & ")")

            Else

                ' With no saved code, "deleting" only discards the unsaved entry after
                ' confirmation.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            End If

            ' Reached after a deletion or a confirmed discard, resetting the form through Novo(2)
            ' in both cases.
            Novo(2)

            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
