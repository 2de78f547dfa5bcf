' Handles actions for the client form: the permission for the comments box, printed reports,
' loading company settings, editing, cancelling, deleting and a birthday-field check. The three
' report routines follow the same path. The current record must have a numeric code in lbl_Cod, so
' they try Gravar first if it does not, and they may offer to save pending edits. Each then builds
' a Ds_Formula_Relatorio filter on that code and hands a layout file to Centra_Relatorio. Every
' routine with a Try sends any exception to Trata_Erros, adding the method name found by
' reflection and the form name.
Imports Mivorio.Empresarial

Partial Public Class frm_Clientes
    Inherits System.Windows.Forms.Form

    Private Sub BuscarPermissaoEditarCliente()
        Try
            ' The lookup result is assigned to Enabled and to the negated ReadOnly, so a True
            ' result makes txt_Comentarios editable and False locks it both ways.
            Dim permissao = New Servico.Usuario(Procedures.GetConnectionString()).BuscarPermissaoAlterarCliente(10, Codigo_Usuario)

            txt_Comentarios.Enabled = permissao
            txt_Comentarios.ReadOnly = Not permissao

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Relatorio()
        Try

            ' A non-numeric code means the record was never saved. Gravar(0) is tried, and if the
            ' code is still non-numeric afterwards (the save failed or was refused), the report is
            ' abandoned.
            If IsNumeric(lbl_Cod.Text) = False Then
                Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If

            Else

                ' For a saved record, saving is offered only when the user has X_ALTERAR
                ' permission and btn_Editar is disabled. Answering No prints what is already
                ' stored.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            ' DoEvents lets the status bar repaint before the print-settings form and report work
            ' take over the UI thread.
            System.Windows.Forms.Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report is filtered to the current record. For example, code 57 gives the formula
            ' "{SEL_CLIENTES.CD_ENTIDADE} = 57". The checks above ensure the code is numeric here.
            Ds_Formula_Relatorio = "{SEL_CLIENTES.CD_ENTIDADE} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Clientes.lay", "RELAÇÃO DE CLIENTES CADASTRADOS.", "Relatório de Clientes Cadastrados", Nothing, "", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the shared variables X_Gera_Conta_Adto and Cod_Conta_CTB_Adto_Cliente from the current
    ''' company's row in TBL_EMPRESAS.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            System.Windows.Forms.Application.DoEvents()

            'Carregando recordset e variáveis.
            Dim Tb As New ADODB.Recordset
            Dim Tabela As ADODB.Recordset
            Dim Sql As String
            ' Tabela points to the same recordset object as Tb, so the reads and the close through
            ' Tabela act on the recordset opened through Tb.
            Tabela = Tb
            With Tb
                .ActiveConnection = ConexaoBd.CnBanco
                ' A CursorLocation of 3 is ADO's client-side cursor, which loads the result rows
                ' locally.
                .CursorLocation = 3
            End With

            'Carregando tabela dados da empresa.
            Sql = "SELECT " & _
                  "X_GERAR_CONTA_ADIANTAMENTO_CLIENTE_AUTOMATICO, " & _
                  "CD_CONTA_CTB_ADIANTAMENTO_CLIENTE_AUTOMATICO, " & _
                  "CD_CONTA_CTB_ADIANTAMENTO_FORNECEDOR_AUTOMATICO " & _
                  " FROM DBO.TBL_EMPRESAS " & _
                  "WHERE CD_EMPRESA = " & Codigo_Empresa
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb, Sql)
            ' The inner Finally closes the recordset even if a field read throws. The exception
            ' then still reaches the outer Catch.
            Try
            Sql = ""
            X_Gera_Conta_Adto = Tabela.Fields("X_GERAR_CONTA_ADIANTAMENTO_CLIENTE_AUTOMATICO").Value

            ' A non-numeric account value, such as a null column, becomes an empty string, so the
            ' shared variable never holds a DBNull.
            If IsNumeric(Tabela.Fields("CD_CONTA_CTB_ADIANTAMENTO_CLIENTE_AUTOMATICO").Value) = True Then
                Cod_Conta_CTB_Adto_Cliente = Tabela.Fields("CD_CONTA_CTB_ADIANTAMENTO_CLIENTE_AUTOMATICO").Value
            Else
                Cod_Conta_CTB_Adto_Cliente = ""
            End If

            Finally
            'Deletando recordset.
            Fechar_Recordset(Tabela)
            End Try
            Tb = Nothing
            Tabela = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as Relatorio but prints the PF cadastral sheet, filtering on SEL_ENTIDADES
    ''' instead of SEL_CLIENTES.
    ''' </summary>
    Private Sub Relatorio_PF()
        Try

            If IsNumeric(lbl_Cod.Text) = False Then
                Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If

            Else

                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = "{SEL_ENTIDADES.CD_ENTIDADE} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Ficha_Cadastral_PF.lay", "FICHA CADASTRAL.", "Ficha Cadastral", Nothing, "", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Identical to Relatorio_PF except for the PJ layout file.
    ''' </summary>
    Private Sub Relatorio_PJ()
        Try

            If IsNumeric(lbl_Cod.Text) = False Then
                Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If

            Else

                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = "{SEL_ENTIDADES.CD_ENTIDADE} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Ficha_Cadastral_PJ.lay", "FICHA CADASTRAL.", "Ficha Cadastral", Nothing, "", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Alterar()
        Try

            ' A disabled btn_Editar blocks the action. Otherwise the buttons are switched to state
            ' 3 and txt_Codigo gets focus if it is enabled.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3) : If txt_Codigo.Enabled Then txt_Codigo.Focus()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' For a saved record, cancelling reloads it through Localizar using Codigo_Pesquisado.
            ' For an unsaved one, the form is reset by Type_Cast and the buttons go to state 1.
            If IsNumeric(lbl_Cod.Text) = True Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then

                ' vbDefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Cliente : " & txt_Entidade.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Loading_Inicia(False)
                ' Rows are deleted in order: library documents tied to this form and code, then
                ' the entity's account links, and last the entity row itself. The dependent rows
                ' go before the row they reference.
                Call Deleta_Dados("TBL_BIBLIOTECA_DOCUMENTOS", "(DS_FORM = '" & Me.Name & "' AND CD_REFERENCIA = " & lbl_Cod.Text & ")")
                Call Deleta_Dados("TBL_ENTIDADES_CONTA_CONTABEIS", String.Format("(CD_ENTIDADE = {0})", lbl_Cod.Text))
                Call Deleta_Dados("TBL_ENTIDADES", "(CD_ENTIDADE = " & lbl_Cod.Text & ")")
            Else
                ' An unsaved record has nothing in the database, so only the user's confirmation
                ' to discard it is needed.
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            ' Both the deletion path and the discard path end by resetting the form with Novo(2).
            Call Novo(2)
            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."
            frm_Principal.ErrorProvider.Clear()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Function RetornaCampoNumeroTipoEmpresa() As String
        Dim repositorio As DBO.RepositorioBase = New Repositorio.RepositorioBase()

        ' Returns the company's NR_TIPO_EMPRESA as a string, which ValidaCampoData compares with
        ' "13".
        Return repositorio.BuscarPorQuery(Of String)(String.Format("SELECT NR_TIPO_EMPRESA FROM TBL_EMPRESAS WHERE CD_EMPRESA = {0}", Codigo_Empresa))
    End Function

    ''' <summary>
    ''' Removes dots, slashes and hyphens. For example, "123.456.789-01" becomes "12345678901",
    ''' which is 11 characters. Empty input returns an empty string.
    ''' </summary>
    Private Function FormataCPFCNPJ(cnpj As String) As String
        If cnpj = "" Then
            FormataCPFCNPJ = ""
        Else
            cnpj = Replace(cnpj, ".", "")
            cnpj = Replace(cnpj, "/", "")
            cnpj = Replace(cnpj, "-", "")

            FormataCPFCNPJ = cnpj
        End If
    End Function

    Private Function ValidaCampoData() As Boolean
        ' Returns True only when the company type is "13", the digits-only number in txt_NrCNPJ
        ' has 11 characters and txt_DtAniversario is empty. Because And does not short-circuit,
        ' the database query runs on every call.
        Dim DTAniversario_If = RetornaCampoNumeroTipoEmpresa() = "13" And
            Len(FormataCPFCNPJ(txt_NrCNPJ.Text)) = 11 And
            txt_DtAniversario.Text = ""

        Return DTAniversario_If
    End Function


End Class
