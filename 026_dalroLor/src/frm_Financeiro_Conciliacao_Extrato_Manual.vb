' Code-behind for a form that filters bank statement entries for manual reconciliation.
' Carrega_Imagens assigns button and navigation icons from the main form's shared image list.
' Get_Permissao_User_OLD marks the window title as read-only from the user's permission row.
' Get_Extrato turns the screen's filter controls into a WHERE clause and refills the current
' user's rows in a temporary table, deleting before inserting. Each step writes progress to the
' main form's status bar and calls DoEvents, and every method sends exceptions to Trata_Erros with
' the failing method's name.
Imports ADODB
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Financeiro_Conciliacao_Extrato_Manual
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Icons are picked by fixed position in the main form's image list. A missing index throws, so
    ''' the buttons after it are left without images and the error is reported.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            ' The navigation bar gets the same list, so its items can use the same indices as the
            ' buttons.
            nav_Bar.ImageList = frm_Principal.img_Menus

            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Limpar.Image = frm_Principal.img_Menus.Images.Item(23)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

            btn_Conciliar.Image = frm_Principal.img_Menus.Images.Item(20)
            btn_Todos.Image = frm_Principal.img_Menus.Images.Item(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images.Item(17)
            btn_Desconciliar.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up this form's permission row for the logged-in user. The form name and the user code
    ''' are both part of the query.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()


            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0L, TbPermissoes, Sql)
                Sql = ""

                ' Only the current record is checked. The title changes only when include, delete
                ' and alter are all False; any single True keeps the title unchanged.
                If ((TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False)) Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the per-user temporary table from the statement view using the current filter
    ''' controls.
    ''' </summary>
    Private Sub Get_Extrato()
        Try
            With frm_Principal
                '***** LIMPA TABELAS TEMPORARIAS*****
                .st_Status.Text = "Aguarde... Limpando Tabelas Temporárias Extrato."
                Call Application.DoEvents()

                Call ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CONCILIACAO_EXTRATO WHERE CD_USUARIO = " & Codigo_Usuario)
                '------------------------------------------------------------------------------------------------------

                '***** GERA FILTROS DO EXTRATO *****
                .st_Status.Text = "Aguarde... Gerando Filtros Extrato Bancário."
                Call Application.DoEvents()

                Dim Filtro_Extrato As String = ""

                ' Index 0 selects entries still to reconcile; any other index selects reconciled
                ' ones. Because this condition is always set first, the WHERE clause is never
                ' empty and every later condition can start with AND.
                If Me.cmb_Filtro.SelectedIndex = 0 Then
                    Filtro_Extrato = "(X_LANCAMENTO_CONCILIADO = 0)" '*** A CONCILIAR ***
                Else
                    Filtro_Extrato = "(X_LANCAMENTO_CONCILIADO = 1)" '*** CONCILIADOS ***
                End If

                ' With "all" checked, debits and credits are both included, whatever the two
                ' checkboxes say.
                If Me.x_Tudo_Extrato.Checked = True Then
                    Filtro_Extrato = Filtro_Extrato & " AND (DS_NATUREZA_OPERACAO = 'D' OR DS_NATUREZA_OPERACAO = 'C')"
                End If

                ' Without "all", debits only gives "(X_LANCAMENTO_CONCILIADO = 0) AND
                ' (DS_NATUREZA_OPERACAO = 'D')". If neither box is checked, no nature condition is
                ' added, so rows of any nature pass.
                If Me.x_Tudo_Extrato.Checked = False Then
                    If (Me.x_Debitos_Extrato.Checked = True And Me.x_Creditos_Extrato.Checked = True) Then
                        Filtro_Extrato = Filtro_Extrato & " AND (DS_NATUREZA_OPERACAO = 'D' OR DS_NATUREZA_OPERACAO = 'C')"
                    Else
                        If Me.x_Debitos_Extrato.Checked = True Then
                            Filtro_Extrato = Filtro_Extrato & " AND (DS_NATUREZA_OPERACAO = 'D')"
                        End If
                        If Me.x_Creditos_Extrato.Checked = True Then
                            Filtro_Extrato = Filtro_Extrato & " AND (DS_NATUREZA_OPERACAO = 'C')"
                        End If
                    End If
                End If

                ' A date range is applied only when both the start and end dates are valid; BETWEEN
                ' includes both bounds.
                If IsDate(Me.txt_DtInicial.Text) AndAlso IsDate(Me.txt_DtFinal.Text) Then
                    ' Dates are rewritten as year-month-day text, so the server's conversion does
                    ' not depend on the client's regional date format.
                    Filtro_Extrato = Filtro_Extrato & " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                End If

                ' Company, branch and account filters are added only when the box holds a number;
                ' an empty box means no restriction on that column.
                If IsNumeric(Me.txt_Empresa.Text) Then
                    Filtro_Extrato = Filtro_Extrato & " AND (CD_EMPRESA = " & Me.txt_Empresa.Text & ")"
                End If

                If IsNumeric(Me.txt_Filial.Text) Then
                    Filtro_Extrato = Filtro_Extrato & " AND (CD_FILIAL = " & Me.txt_Filial.Text & ")"
                End If

                If IsNumeric(Me.txt_Conta_Corrente.Text) Then
                    Filtro_Extrato = Filtro_Extrato & " AND (CD_CONTA_CORRENTE = " & Me.txt_Conta_Corrente.Text & ")"
                End If
                '------------------------------------------------------------------------------------------------------

                '***** LIMPA TABELAS TEMPORARIAS*****
                .st_Status.Text = "Aguarde... Limpando Tabelas Temporárias Extrato."
                Call Application.DoEvents()

                Call ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CONCILIACAO_EXTRATO WHERE CD_USUARIO = " & Codigo_Usuario)
                '------------------------------------------------------------------------------------------------------

                '***** FILTRA EXTRATOS *****
                .st_Status.Text = "Aguarde... Gravando Dados Extrato Bancário Importado."
                Call Application.DoEvents()

                ' INSERT...SELECT copies the matching view rows and stamps each with the user
                ' code. Later reads filtered by CD_USUARIO then see only this run's result for
                ' this user.
                Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONCILIACAO_EXTRATO (CD_USUARIO,         CD_EXTRATO_BANCARIO, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, DT_LANCAMENTO, NR_DOCUMENTO, NR_IDENTIFICADOR, DS_BANCARIA, VL_LANCAMENTO, DS_NATUREZA_OPERACAO) " & _
                                      "SELECT                                          " & Codigo_Usuario & ", CD_EXTRATO_BANCARIO, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, DT_LANCAMENTO, NR_DOCUMENTO, NR_IDENTIFICADOR, DS_BANCARIA, VL_LANCAMENTO, DS_NATUREZA_OPERACAO " & _
                                      "FROM DBO.SEL_FINANCEIRO_EXTRATO_BANCARIO WHERE (" & Filtro_Extrato & ")")
                '------------------------------------------------------------------------------------------------------

            End With

        Catch ex As Exception
            ' If the failure happens after a DELETE, this user's temporary rows stay removed, so
            ' the grid source can come back empty.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
