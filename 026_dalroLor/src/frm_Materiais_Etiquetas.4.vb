Imports ADODB

Imports System.Data.Linq.SqlClient
Imports System.Drawing.Printing
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports Ninject

Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.Repositorio.Estoque
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.BD
Imports System.Text
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Entidades

Partial Public Class frm_Materiais_Etiquetas
    Inherits System.Windows.Forms.Form

#Region "Declarações Globais"

#End Region

#Region "Funções e Sub-Rotinas Particulares"

#Region "Documentos"

    ''' <summary>
    ''' Adds labels for the outgoing notes listed in txt_NFOutras. filtros is appended right after a
    ''' trailing "AND" in RetornarSQlPesquisaOutrasNotas, so it must hold a complete condition. The
    ''' quantity question is asked once and applies to every item of the call.
    ''' </summary>
    Private Sub Get_NFOutras(ByVal filtros As StringBuilder)

        ' Created before the Try so the Catch can close it when the failure happens after it was
        ' opened.
        Dim TbDocumento As New Recordset
        Try

            ' Verifica se existe NF Outras
            If Montar_Lista_Codigos(txt_NFOutras.Text) = String.Empty Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando NF Outras."
            ' Lets the status bar repaint before the blocking query runs on the UI thread.
            Application.DoEvents()

            ' Qtd is a String, so each Double assigned to it is converted with the current
            ' culture. For example, 2.5 becomes "2,5" in a comma-decimal locale, which is why the
            ' SELECT later replaces the comma with a dot.
            Dim Qtd As String = 0
            Dim Criar_Qtd_Conforme_Nota As Boolean = False

            ' Abre Tabela
            With TbDocumento
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor lets ADO report a real RecordCount for the check below.
                .CursorLocation = CursorLocationEnum.adUseClient
                
                ' Opens TbDocumento with the note-item query built from the typed note codes plus
                ' filtros.
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, Nothing, TbDocumento, RetornarSQlPesquisaOutrasNotas(filtros.ToString.Trim))

                If .RecordCount > 0 Then

                    ' Yes makes each item produce NR_QUANTIDADE label rows. No produces exactly
                    ' one row per item.
                    If MsgBox("Gerar Quantidades de Acordo com a Nota Fiscal?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Criar_Qtd_Conforme_Nota = True
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Gravando Etiquetas NF Outras."
                    Application.DoEvents()

                    While Not .EOF

                        ' The current material code is kept in txt_Produto because the INSERT's
                        ' WHERE clause reads it back from this box. The two controls also show
                        ' progress while rows are written.
                        txt_Produto.Text = .Fields("CD_MATERIAL").Value
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value


                        If Criar_Qtd_Conforme_Nota = True Then
                            Qtd = CDbl(.Fields("NR_QUANTIDADE").Value)
                        Else
                            Qtd = CDbl(1)
                        End If

                        ' The Double end value is converted to Integer with VB's rounding (ties go
                        ' to even). Quantity 2.5 gives 1.5, rounds to 2, and produces 3 rows.
                        ' Quantity 0.4 gives -0.6, rounds to -1, and produces none. Every row
                        ' created stores the full Qtd in NR_QUANTIDADE, not 1.
                        For Indice As Integer = 0 To CDbl(Qtd) - 1
                            Dim sql As New System.Text.StringBuilder()
                            ' INSERT…SELECT maps columns by position, so this list and the SELECT
                            ' below must stay in the same order.
                            sql.AppendLine("INSERT INTO DBO.TMP_MATERIAIS_ETIQUETAS (" &
                                                                                    "CD_NF_OUTRAS, " &
                                                                                    "            CD_MATERIAL, " &
                                                                                    "    CD_USUARIO, " &
                                                                                    "        CD_ITEM, " &
                                                                                    "           CD_LOTE, " &
                                                                                    "                                                       DS_LOTE, " &
                                                                                    "                                                      CD_CODBARRA, " &
                                                                                    " CD_IDENTIFICACAO, " &
                                                                                    "    CD_INTELIGENTE, " &
                                                                                    "   CD_UNIDADE, " &
                                                                                    " DS_UNIDADE, " &
                                                                                    "    DS_MATERIAL," &
                                                                                    " DS_LOCALIZACAO_ESTOQUE, " &
                                                                                    "                     DS_LOCALIZACAO_ESTOQUE_CADASTRO, " &
                                                                                    " DS_GRUPO, " &
                                                                                    " DS_SUBGRUPO, " &
                                                                                    " X_IMPRIMIR, " &
                                                                                    "      VL_VENDA, " &
                                                                                    "    NR_QUANTIDADE, " &
                                                                                    "  DS_CODBARRA" &
                                                                                    ")")

                            ' The note code, item and lot are embedded as literals from the
                            ' recordset, and the other columns come from the SEL_MATERIAIS row for
                            ' the material. A non-numeric CD_LOTE becomes NULL, and DS_LOTE is
                            ' quoted with its apostrophes doubled. DS_ABREVIATURA fills
                            ' DS_UNIDADE, and X_IMPRIMIR starts at 1 so new labels come selected.
                            ' If the material is absent from SEL_MATERIAIS, nothing is inserted.
                            sql.AppendLine(("SELECT                               " & .Fields("CD_NOTA").Value & ", CD_MATERIAL, " & Variaveis.Codigo_Usuario & ", " & .Fields("CD_ITEM").Value & ", " & IIf(IsNumeric(.Fields("CD_LOTE").Value), .Fields("CD_LOTE").Value, "NULL") & ", " & IIf(IsDBNull(.Fields("DS_LOTE").Value) = False, "'" & Convert.ToString(.Fields("DS_LOTE").Value).Replace("'", "''") & "'", "NULL") & ", CD_CODBARRA, CD_IDENTIFICACAO, CD_INTELIGENTE, CD_UNIDADE, DS_ABREVIATURA, DS_MATERIAL, DS_LOCALIZACAO_ESTOQUE, DS_LOCALIZACAO_ESTOQUE_CADASTRO, DS_GRUPO, DS_SUBGRUPO, 1,          VL_VENDA, " & Replace(Qtd, ",", ".") & " ,DS_CODBARRA FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & ")"))

                            ' Each copy is its own statement with no enclosing transaction, so
                            ' rows written before an exception stay in the table.
                            ConexaoBd.CnBanco.Execute(sql.ToString)
                        Next

                        .MoveNext()

                    End While

                    ' Cleared only after the whole loop, so the last material stays visible until
                    ' every item has been written.
                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""

                End If

                .Close()
                TbDocumento = Nothing
            End With

        Catch ex As Exception

            ' Errors go to Trata_Erros with the method name. State 1 is ADO's open state, so only
            ' an opened recordset is closed.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            If TbDocumento IsNot Nothing AndAlso TbDocumento.State = 1 Then TbDocumento.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Builds the note-item query and rebuilds the IN list from txt_NFOutras itself rather than
    ''' taking it as a parameter. The text ends with "AND" followed by filtros, so an empty filtros
    ''' leaves the WHERE clause incomplete.
    ''' </summary>
    Private Function RetornarSQlPesquisaOutrasNotas(ByVal filtros As String) As String
        Dim sql As New System.Text.StringBuilder()

        sql.AppendLine("SELECT CD_MATERIAL,")
        sql.AppendLine("       DS_MATERIAL,")
        sql.AppendLine("       CD_ITEM,")
        sql.AppendLine("       CD_LOTE,")
        sql.AppendLine("       DS_LOTE,")
        sql.AppendLine("       NR_QUANTIDADE,")
        sql.AppendLine("       CD_NOTA")
        sql.AppendLine("FROM DBO.SEL_NOTAS_EMITIDAS_ITENS")
        ' For example, "10; 11" becomes "WHERE CD_NOTA IN (10,11) AND".
        sql.AppendLine(String.Format("WHERE CD_NOTA IN ({0}) AND ", Montar_Lista_Codigos(txt_NFOutras.Text)))
        sql.AppendLine(filtros)

        Return sql.ToString()
    End Function

    ''' <summary>
    ''' Splits on ';', drops empty pieces, trims each piece, parses it as Long and rejoins the
    ''' numbers with commas in invariant format. For example, " 7;;008 " gives "7,8" and "7;x" gives
    ''' "". A blank-only piece such as "7; ;8" also gives "", because the piece " " is not removed
    ''' and fails to parse.
    ''' </summary>
    Private Function Montar_Lista_Codigos(ByVal texto As String) As String
        Dim codigos As New List(Of String)
        For Each parte As String In texto.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim codigo As Long
            If Not Long.TryParse(parte.Trim(), codigo) Then Return String.Empty
            codigos.Add(codigo.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        Return String.Join(",", codigos)
    End Function

    ''' <summary>
    ''' Does the same for the sales orders in txt_Pedido. It applies no extra filter and stores the
    ''' order code in CD_PEDIDO instead of CD_NF_OUTRAS.
    ''' </summary>
    Private Sub Get_Pedidos()

        Dim TbDocumento As New Recordset
        Try

            ' Verifica se existe Pedidos
            Dim Lista_Pedidos As String = Montar_Lista_Codigos(txt_Pedido.Text)
            If Lista_Pedidos = String.Empty Then Exit Sub

            Dim Qtd As String = 0
            Dim Criar_Qtd_Conforme_Pedido As Boolean = False

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Pedido de Venda."
            Application.DoEvents()

            Dim Sql As String

            ' Abre Tabela
            With TbDocumento

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT " &
                                "CD_MATERIAL, " &
                                "CD_ITEM, " &
                                "DS_MATERIAL, " &
                                "CD_LOTE, " &
                                "DS_LOTE, " &
                                "NR_QUANTIDADE, " &
                                "CD_PEDIDO " &
                              "FROM DBO.SEL_PEDIDOS_ITENS " &
                              "WHERE CD_PEDIDO IN (" & Lista_Pedidos & ")"
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, Nothing, TbDocumento, Sql)
                ' The query text is no longer needed once the recordset is open. The INSERT below
                ' is passed inline.
                Sql = String.Empty

                If .RecordCount > 0 Then

                    If MsgBox("Gerar Quantidades de Acordo com o Pedido?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Criar_Qtd_Conforme_Pedido = True
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Gravando Etiquetas do Pedido."
                    Application.DoEvents()

                    While Not .EOF

                        txt_Produto.Text = .Fields("CD_MATERIAL").Value
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value

                        If Criar_Qtd_Conforme_Pedido = True Then
                            Qtd = CDbl(.Fields("NR_QUANTIDADE").Value)
                        Else
                            Qtd = CDbl(1)
                        End If


                        ' Uses the same rounding rule as the note loop. Each row created carries
                        ' the full quantity.
                        For Indice As Integer = 0 To CDbl(Qtd) - 1

                            ' Columns map by position to the SELECT, as in the note version:
                            ' literal order, item and lot values, the user code, then the material
                            ' columns and X_IMPRIMIR = 1.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ETIQUETAS " &
                                                                    "( " &
                                                                      " CD_PEDIDO, " &
                                                                      " CD_MATERIAL, " &
                                                                      " CD_USUARIO, " &
                                                                      " CD_ITEM, " &
                                                                      " CD_LOTE, " &
                                                                      " DS_LOTE, " &
                                                                      " CD_CODBARRA, " &
                                                                      " CD_IDENTIFICACAO, " &
                                                                      " CD_INTELIGENTE, " &
                                                                      " CD_UNIDADE, " &
                                                                      " DS_UNIDADE, " &
                                                                      " DS_MATERIAL, " &
                                                                      " DS_LOCALIZACAO_ESTOQUE, " &
                                                                      " DS_LOCALIZACAO_ESTOQUE_CADASTRO, " &
                                                                      " DS_GRUPO, " &
                                                                      " DS_SUBGRUPO, " &
                                                                      " X_IMPRIMIR, " &
                                                                      " VL_VENDA, " &
                                                                      " NR_QUANTIDADE, " &
                                                                      " DS_CODBARRA " &
                                                                    ") " &
                                                              "SELECT " &
                                                                    " " & .Fields("CD_PEDIDO").Value & ", " &
                                                                    " CD_MATERIAL, " &
                                                                    " " & Variaveis.Codigo_Usuario & ", " &
                                                                    " " & .Fields("CD_ITEM").Value & ", " &
                                                                    " " & IIf(IsNumeric(.Fields("CD_LOTE").Value), .Fields("CD_LOTE").Value, "NULL") & ", " &
                                                                    " " & IIf(IsDBNull(.Fields("DS_LOTE").Value) = False, "'" & Convert.ToString(.Fields("DS_LOTE").Value).Replace("'", "''") & "'", "NULL") & ", " &
                                                                    " CD_CODBARRA, " &
                                                                    " CD_IDENTIFICACAO, " &
                                                                    " CD_INTELIGENTE, " &
                                                                    " CD_UNIDADE, " &
                                                                    " DS_ABREVIATURA, " &
                                                                    " DS_MATERIAL, " &
                                                                    " DS_LOCALIZACAO_ESTOQUE, " &
                                                                    " DS_LOCALIZACAO_ESTOQUE_CADASTRO, " &
                                                                    " DS_GRUPO, " &
                                                                    " DS_SUBGRUPO, " &
                                                                    " 1, " &
                                                                    "         VL_VENDA, " &
                                                                    " " & Replace(Qtd, ",", ".") & " ," &
                                                                    " DS_CODBARRA " &
                                                              "FROM DBO.SEL_MATERIAIS " &
                                                              "WHERE (CD_MATERIAL = " & txt_Produto.Text & ")")

                        Next

                        ' Here the product boxes are cleared after every item, so they are already
                        ' empty when the loop ends.
                        .MoveNext()

                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""

                    End While

                End If

                .Close()
                TbDocumento = Nothing

            End With

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            If TbDocumento IsNot Nothing AndAlso TbDocumento.State = 1 Then TbDocumento.Close()

        End Try

    End Sub

#End Region

#End Region

#Region "Form"

    ''' <summary>
    ''' Hands the closing form to Libera_Form, with any error reported through Trata_Erros.
    ''' </summary>
    Private Sub frm_Materiais_Etiquetas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            Call Libera_Form(Me)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Form-level shortcuts, accepted only when Shift is not held (e.Shift compared with 0 is
    ''' False). e.Handled stays False, so the key is not marked consumed.
    ''' </summary>
    Private Sub frm_Materiais_Etiquetas_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            ' Verifica se o atalho foi Pressionado
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Call Localizar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Shows table information for the staging table this form fills.
                Call Informacao_Tabelas(Me, "TMP_MATERIAIS_ETIQUETAS", "")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Call Me.Close()
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Materiais_Etiquetas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Every key press on the form is passed to Enter_Tab together with the form.
            Call Enter_Tab(Me, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Botões"

    ''' <summary>
    ''' The button simulates its shortcut key, with the key name from Busca_Descricao_Tecla wrapped
    ''' in braces for SendKeys, so clicking follows the same path as pressing the key.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Same approach as the search button, using the key stored in Cd_Ajuda.
    ''' </summary>
    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Simulates the Cd_InfoTab key, which KeyDown turns into the table-information call.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Simulates the Cd_Sair key, which KeyDown turns into closing the form.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Sets up the form in order: tab order, permissions, menu hints, images, form and company
    ''' settings, fields and focus. It then sets the defaults and removes this user's previous
    ''' staging rows, so the grid starts empty.
    ''' </summary>
    Private Sub frm_Materiais_Etiquetas_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Created outside the Try, so a failure in its constructor is not reported by Trata_Erros.
        Dim tabScheme = New TabOrderManager(Me)

        Try

            tabScheme.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Carrega_Configuracoes_Empresa()

            Call Configura_Campos(Me)

            Call Cria_TxtFoco(Me)

            Call Alinha_Header()

            cmb_ImprimirEtiquetasEstoqueZerado.SelectedIndex = 1 ' Valor Nao 
            ' Defaults: no blank labels and one copy.
            txt_NrEtiquetas_Branco.Text = 0
            txt_NrEtiquetas.Text = 1

            ' Deletes only the current user's rows, leaving other users' staging data untouched.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_ETIQUETAS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)

            ' Verifica se a Gestão do Lote está Habilitada            
            If Cod_Tipo_Empresa = 3 Then
                ' The lot controls are enabled only when Cod_Tipo_Empresa equals 3. Any other
                ' value disables all four.
                btn_Lote.Enabled = True
                txt_Lote.Enabled = True
                lbl_Lote.Enabled = True
                lab_lote.Enabled = True
            Else
                btn_Lote.Enabled = False
                txt_Lote.Enabled = False
                lbl_Lote.Enabled = False
                lab_lote.Enabled = False
            End If


            Call Habilita_Campo(1, Me)
            ' Desabilita o Tabstop dos MadesTextbox
            Dim Controles = calviFen.Configuracoes.Configuracao.Obter_Controles(Of Control)(Me)
            ' Matches on TypeName, the runtime class name, so a control of a class derived from
            ' Button with a different name is not selected.
            Dim Lista = From Campo In Controles
                        Where TypeName(Campo) = "Button" Or
                              TypeName(Campo) = "LinkLabel" Or
                              TypeName(Campo) = "Panel" Or
                              TypeName(Campo) = "GroupBox" Or
                              TypeName(Campo) = "TabControl"

            Dim Dados = (From x In Lista Order By x.TabIndex).ToList()
            Dim Response As New List(Of Control)(Dados)

            For Each ctrl As Control In Response
                ' These controls are then skipped when moving with Tab.
                ctrl.TabStop = False
            Next

            ' Assigned last, so an exception earlier in Load leaves both unset, because the Catch
            ' only reports the error.
            _materialRepositorio = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _buscaEstoqueServico = New BuscaEstoqueServico(IoC.Kernel.Get(Of BancoContexto)())

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Runs Gerar_Etiquetas directly, with no local error handling.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Executar.Click


        Call Gerar_Etiquetas()

    End Sub

    ''' <summary>
    ''' Marks every staging row of the user for printing, not just the visible rows. It does nothing
    ''' when the grid is empty, and it reloads the grid afterwards.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Todos.Click

        Try

            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ETIQUETAS SET X_IMPRIMIR = 1 WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)

            Call Loading_Fim(False)

            ' Carrega Grid
            Call Carrega_Grid()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Mirror of btn_Todos_Click: sets X_IMPRIMIR to 0 on all of the user's rows, then reloads the
    ''' grid.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As System.Object, e As System.EventArgs) Handles btn_Nenhum.Click

        Try

            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ETIQUETAS SET X_IMPRIMIR = 0 WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)

            Call Loading_Fim(False)

            ' Carrega Grid
            Call Carrega_Grid()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
