' Windows form logic for one fiscal note record: entity codes are chosen through a modal grid
' search, and code boxes get their description labels filled in. Numeric recordset fields are
' copied into text boxes. Conference, invoice and note reports are printed for the current record.
' Each print routine first makes sure the record has a numeric code in lbl_Cod, saving it if
' needed. It then sets the shared frm_Chamou and Ds_Formula_Relatorio before the print settings
' form and Centra_Relatorio are called, so those globals must be set in that order for each print.
Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lets the user choose the payment intermediary from the entity search without a branch
    ''' filter. The chosen code is written to txt_IntermediadorPagamento and its description is
    ''' refreshed.
    ''' </summary>
    Private Sub BuscarIntermediadorPagamento()

        Try

            ChamarTelaPesquisaEntidades(False)

            ' A Nothing result means no entity was chosen, so the current text box value is left
            ' untouched.
            If Codigos_Pesquisados = Nothing Then

                Exit Sub

            End If

            txt_IntermediadorPagamento.Text = Codigos_Pesquisados

            ' Runs only after the text box holds the new code, so the description lookup uses the
            ' chosen value.
            AtualizarDescricaoIntermediadorPagamento()

        Catch ex As System.Exception

            TratarException(ex, System.Reflection.MethodBase.GetCurrentMethod().Name, "")

        End Try

    End Sub

    ''' <summary>
    ''' When the code box holds several codes joined by ";", the label shows a fixed multi-selection
    ''' text and no lookup runs. Otherwise the lookup helper fills the label from the given table
    ''' and columns.
    ''' </summary>
    Private Sub BuscarNome(ByRef campoCodigo As TextBox,
                           ByRef campoNome As Label,
                           ByVal nomeTabela As String,
                           ByVal campoPesquisa As String,
                           ByVal campoPesquisaNome As String,
                           Optional filtroAdicional As String = "")

        If campoCodigo.Text.Contains(";") Then

            campoNome.Text = "SELEÇÃO MULTIPLA"

            Exit Sub

        End If

        ' Provider_Erro is called with an empty message on the code box only when the lookup
        ' returns True; on False the box's error state is not changed here.
        If BuscaNomePesquisaSecundaria(campoCodigo.Text, nomeTabela, campoNome, campoCodigo, campoPesquisa, campoPesquisaNome, "", True, False) Then

            Provider_Erro(frm_Principal.ErrorProvider, campoCodigo, "", ErrorIconAlignment.MiddleLeft)

        End If

    End Sub

    ''' <summary>
    ''' Opens the entity search grid modally. With filtroFilial True the query is limited to the
    ''' current branch, for example Codigo_Filial 3 gives "... FROM TBL_ENTIDADES WHERE CD_FILIAL =
    ''' 3". With False, all entities are listed.
    ''' </summary>
    Private Sub ChamarTelaPesquisaEntidades(filtroFilial As Boolean)

        ' These shared values are set before the dialog opens, so the caller's name and a cleared
        ' previous result are in place while the search runs.
        frm_Nome = Me.Name

        Codigo_Pesquisado = Nothing

        Dim Parametros As New ParametrosPesquisa

        Parametros.tituloFormulario = "Pesquisa de Entidades"

        Parametros.AdicionarColunaGrid("Codigo", "CD_ENTIDADE", False, 300, True, False, DataGridViewContentAlignment.NotSet)
        Parametros.AdicionarColunaGrid("Descrição", "DS_ENTIDADE", False, 1100, True, True, DataGridViewContentAlignment.NotSet)

        Parametros.tabelaPesquisa = "TBL_ENTIDADES"

        Parametros.sqlPesquisa = $"SELECT CD_ENTIDADE, DS_ENTIDADE FROM TBL_ENTIDADES {If(filtroFilial, $"WHERE CD_FILIAL = {Codigo_Filial}", "")}"

        ' ShowDialog blocks until the search closes, and Using disposes the dialog right after, so
        ' callers can read the shared result as soon as this method returns.
        Using frmPesquisaGrid As New frmPesquisaPadraoPraticagem(Parametros, 0)

            frmPesquisaGrid.ShowDialog()

        End Using

    End Sub

    Private Sub LocalizarCarregarCampoNumerico(ByVal tabela As ADODB.Recordset, campo As Object, ByVal textBox As TextBox)

        ' A Null or non-numeric field fails IsNumeric, so the text box keeps whatever it showed
        ' before instead of being blanked.
        If IsNumeric(tabela.Fields(campo).Value) Then

            textBox.Text = tabela.Fields(campo).Value

        End If

    End Sub

    ''' <summary>
    ''' Prints the conference layout for the current record, filtered by the view
    ''' SEL_NOTAS_FATURAMENTO on its record code.
    ''' </summary>
    Private Sub Relatorio_Conferencia()

        Try

            ' ----------------------------------------------------------------------------
            ' Autorização para imprimir mesmo a nota estando em aberto. 27/07/2019
            ' ----------------------------------------------------------------------------
            If Not IsNumeric(lbl_Cod.Text) Then

                ' A record with no numeric code yet is saved first. If the save still leaves no
                ' code, printing stops, because the report formula needs that number.
                Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then

                    Exit Sub

                End If

            Else

                ' ----------------------------------------------------------------------------
                ' Salva o Registro antes de Imprimir.
                ' ----------------------------------------------------------------------------
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    ' The save prompt appears only for users with change permission and only while
                    ' btn_Editar is disabled. Answering No prints the data as last stored.
                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then

                            Gravar(0)

                        End If

                    End If

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            ' DoEvents lets the status bar repaint before the print settings form and the report
            ' load.
            Application.DoEvents()

            ' The suffix makes the shared caller name differ from the other print routines, such
            ' as "_Fatura" or "_Pre_Nota".
            frm_Chamou = Me.Name & "_Conferencia"

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' For lbl_Cod "1520" the filter becomes "{SEL_NOTAS_FATURAMENTO.CD_LANCAMENTO} =
            ' 1520".
            Ds_Formula_Relatorio = "{SEL_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Notas_Faturamento_Conferencia.lay", "NOTA DE VENDA.", "Espelho da Nota Fiscal de Venda - SEM VALOR FISCAL", Nothing, "", 0)

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ' ----------------------------------------------------
    ' Imprimir Fatura.
    Private Sub Relatorio_Fatura()

        ' Uses the same save-before-print steps as Relatorio_Conferencia, but with the "_Fatura"
        ' caller suffix and the invoice layout.
        Try

            ' ----------------------------------------------------------------------------
            ' Autorização para imprimir mesmo a nota estando em aberto. 27/07/2019
            ' ----------------------------------------------------------------------------
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then

                    Exit Sub

                End If

            Else

                ' ----------------------------------------------------------------------------
                ' Salva o Registro antes de Imprimir.
                ' ----------------------------------------------------------------------------
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then

                            Gravar(0)

                        End If

                    End If

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            frm_Chamou = Me.Name & "_Fatura"

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = "{SEL_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Notas_Faturamento_Fatura.lay", "FATURA.", "IMPRESSÃO DE FATURA - SEM VALOR FISCAL", Nothing, "", 0)

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ' ----------------------------------------------------
    Private Sub Relatorio()

        ' Prints the fiscal note with a layout chosen per series, falling back to the branch
        ' layout. It filters on the SRE_NOTAS_FATURAMENTO view rather than SEL_.
        Try

            Dim PathRelatorio As String

            ' ----------------------------------------------------------------------------
            ' Autorização para imprimir mesmo a nota estando em aberto. 27/07/2019
            ' ----------------------------------------------------------------------------
            If Not IsNumeric(lbl_Cod.Text) Then

                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then

                    Exit Sub

                End If

            Else

                ' ----------------------------------------------------------------------------
                ' Salva o Registro antes de Imprimir.
                ' ----------------------------------------------------------------------------
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then

                            Call Gravar(0)

                        End If

                    End If

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' ----------------------------------------------------------------------------
            ' Se o Registro estiver em Aberto, Chama outra Opção de Impressão.
            ' ----------------------------------------------------------------------------
            If ed_Status.Text = 2 Then

                ' ed_Status.Text is compared with the number 2 by VB conversion. Status 2 keeps
                ' the plain form name, and any other status uses the "_Pre_Nota" caller name.
                frm_Chamou = Me.Name

            Else

                frm_Chamou = Me.Name & "_Pre_Nota"

            End If

            Codigo_Cliente = txt_Cliente.Text

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & lbl_Cod.Text

            frm_Principal.st_Status.Text = "Aguarde... Buscando Relatório Venda Série."
            Application.DoEvents()

            ' Val drops trailing non-digits and gives 0 for empty text, so "12A" looks up series
            ' 12 and a blank series looks up CD_SERIE = 0.
            PathRelatorio = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                       Me.Name,
                                                       "DS_NOME_NOTA_VENDAS",
                                                       "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS",
                                                       "CD_SERIE = " & CLng(Val(txt_SerieNF.Text)),
                                                       "",
                                                       "")

            ' A blank series layout name falls back to the branch's layout, found with the same
            ' Val/CLng conversion of ed_Filial.
            If Trim(PathRelatorio) = "" Then

                frm_Principal.st_Status.Text = "Aguarde... Buscando Relatório Venda Filial."
                Application.DoEvents()

                PathRelatorio = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                           Me.Name,
                                                           "DS_NOME_NOTA_VENDAS",
                                                           "TBL_EMPRESAS_FILIAIS",
                                                           "CD_FILIAL = " & CLng(Val(ed_Filial.Text)),
                                                           "",
                                                           "")

            End If

            ' The print settings form has already been shown by this point, so a missing layout is
            ' reported only after that step, and nothing is printed.
            If Trim(PathRelatorio) = "" Then

                MsgBox("Relatório de Nota Fiscal não Configurado!" & vbNewLine &
                        "Verifique o Nome do Relatório Configurado no [Cadastro de Filiais e/ou Cadastro de Séries].", vbExclamation, My.Application.Info.Title)
                Exit Sub

            End If

            Centra_Relatorio(PathRelatorio, "DADOS DA NOTA FISCAL DE VENDA.", "Relatório de Nota Fiscal de Venda", Nothing, "", 0)

        Catch ex As System.Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
