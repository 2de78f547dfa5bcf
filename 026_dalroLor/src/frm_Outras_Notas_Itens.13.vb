' Item-entry handlers for a note form: they filter keystrokes, show field hints on focus and
' lookup dialogs, and validate the warehouse (origin and destination), work, and accounting-table
' codes against the database. Each lookup runs in a Validating handler. A numeric code is queried
' through the shared connection CnBanco, and the result either fills the matching description
' label or marks the box with an error through frm_Principal.ErrorProvider. The button handlers
' set shared globals such as frm_Nome or frm_Chamou before opening a child dialog. They then act
' on what the dialog left behind, for example reloading item totals or sending a key to the form.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Outras_Notas_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Numeros receives the typed character as an integer code, and whatever code it returns
    ''' becomes the character the box receives, so Numeros alone decides which keys get through.
    ''' </summary>
    Private Sub txt_Almoxarifado_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Almoxarifado_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Almoxarifado.LostFocus
        SemFocus(Me, txt_Almoxarifado, 1)
    End Sub

    ''' <summary>
    ''' An empty box shows a required-field error and clears the label but leaves e.Cancel unset, so
    ''' focus may still move on. A code that is not found sets e.Cancel, which in Windows Forms
    ''' keeps focus in the box until the value changes.
    ''' </summary>
    Private Sub txt_Almoxarifado_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Almoxarifado.Validating

        Try

            If txt_Almoxarifado.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Almoxarifado.Text = ""
                Exit Sub
            End If

            ' When the text equals txt_DescCampo, no lookup runs and the label and error icon are
            ' left as they were.
            If txt_Almoxarifado.Text = txt_DescCampo Then
                Exit Sub
            End If

            Dim RsPesq As New ADODB.Recordset
            Dim SQL As String = ""

            ' Non-numeric text skips the query and falls through to the Else branch, which clears
            ' the label and the error icon without cancelling.
            If IsNumeric(txt_Almoxarifado.Text) = True Then

                ' The status message is set first, and DoEvents lets the status bar repaint before
                ' the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                Application.DoEvents()

                With RsPesq
                    .ActiveConnection = CnBanco
                    ' Cursor location 3 is ADO's client-side cursor, which makes RecordCount below
                    ' hold the real number of fetched rows.
                    .CursorLocation = 3

                    ' Only warehouses that match the current company and branch and have
                    ' X_PERMITE_VENDER = 1 count as found. The typed code is concatenated directly
                    ' into the statement, so the IsNumeric check above is what keeps the text a
                    ' plain number.
                    SQL = "SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = " & txt_Almoxarifado.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (X_PERMITE_VENDER = 1)"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsPesq, SQL)

                    SQL = String.Empty

                    If RsPesq.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else

                        ' A warehouse that exists can still be refused for the current user. That
                        ' case reuses the not-found message but does not set e.Cancel, so focus
                        ' may leave the box with an empty label.
                        Dim usuarioServico As New Mivorio.Empresarial.Negocios.Usuarios.UsuarioServico(Codigo_Usuario)

                        If Not usuarioServico.ValidarPermissaoAlmoxarifado(txt_Almoxarifado.Text) Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                            lbl_Almoxarifado.Text = ""
                            ' This path closes the recordset itself because Exit Sub skips the
                            ' Close and the release further down.
                            .Close()
                            Exit Sub
                        End If

                        ' The description comes from the first returned row, and passing an empty
                        ' message to Provider_Erro then clears any earlier error icon.
                        lbl_Almoxarifado.Text = RsPesq("DS_ALMOXARIFADO").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                RsPesq = Nothing

            Else
                lbl_Almoxarifado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' The "_Almoxarifado" suffix on frm_Nome is assigned before the search opens, so anything that
    ''' reads frm_Nome during Centra_Pesquisa sees which field asked for the lookup.
    ''' </summary>
    Private Sub btn_Almoxarifado_Click(sender As System.Object, e As System.EventArgs) Handles btn_Almoxarifado.Click

        Try

            frm_Nome = Me.Name & "_Almoxarifado"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Nothing happens when the grid has no rows. Otherwise the nature-update dialog opens, then
    ''' the tax-rule check runs for the note in ed_Nota, and the totals are reloaded last so they
    ''' reflect both steps.
    ''' </summary>
    Private Sub btn_Atualizar_Natureza_Estoque_Click(sender As System.Object, e As System.EventArgs) Handles btn_Atualizar_Natureza_Estoque.Click

        Try

            If dgv_Detalhamento.RowCount <= 0 Then Return

            frm_Nome = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Atualiza_CME_Item)

            'Verifica REGRA DE IMPOSTOS
            Verifica_Regra_Impostos(Me, ed_Nota.Text, 2)

            Carrega_Totais_Itens()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Nothing happens on an empty grid. After the warehouse-update dialog returns, the item totals
    ''' are recomputed.
    ''' </summary>
    Private Sub AtualizarAlmoxarifadoDosItensToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AtualizarAlmoxarifadoDosItensToolStripMenuItem.Click

        Try

            If dgv_Detalhamento.RowCount <= 0 Then Return

            frm_Nome = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Atualiza_Almoxarifado_Item)

            Carrega_Totais_Itens()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub txt_NrFCI_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrFCI.GotFocus
        ComFocus(Me, txt_NrFCI, "Número Ficha de Conteúdo de Importação.", 0)
    End Sub

    Private Sub txt_NrFCI_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrFCI.KeyPress
        ' Letras gets the typed character and False, and its result, converted back to a Char,
        ' replaces the key press.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_NrFCI_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrFCI.LostFocus
        SemFocus(Me, txt_NrFCI, 1)
    End Sub

    Private Sub txt_Obra_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Obra.GotFocus

        ComFocus(Me, txt_Obra, "Código da Obra.", 1)

    End Sub

    Private Sub txt_Obra_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Obra.LostFocus

        SemFocus(Me, txt_Obra, 1)

    End Sub

    Private Sub txt_Obra_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Obra.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq opens the same search as clicking btn_Obra, passing
    ''' the KeyEventArgs on as the click's EventArgs.
    ''' </summary>
    Private Sub txt_Obra_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Obra.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_Obra_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the warehouse checks, this lookup opens the recordset directly inside a retry loop
    ''' rather than through Abrir_RecordSet.
    ''' </summary>
    Private Sub txt_Obra_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Obra.Validating

        Try

            If txt_Obra.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Obra.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                Application.DoEvents()

                Dim RsPesq As New ADODB.Recordset
                Dim SQL As String

                With RsPesq

                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                    ' Works are matched by code alone, with no company or branch filter.
                    SQL = "SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = " & txt_Obra.Text

                    ' The loop ends as soon as Open succeeds. On failure it asks Get_DeadLock,
                    ' which gets the method, form, message and SQL, whether to try again, and a
                    ' False answer breaks out.
                    While True
                        Try
                            .Open(SQL, , 2, 1)
                            Exit While
                        Catch ex As Exception
                            If Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, ex.Message & vbNewLine & "Comando: " & SQL) = False Then Exit While
                        End Try
                    End While

                    SQL = String.Empty

                    ' Zero rows sets e.Cancel so focus stays in the box. A match fills lbl_Obra
                    ' from the first row and clears the error icon.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Obra.Text = RsPesq("DS_OBRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                RsPesq = Nothing

            Else
                lbl_Obra.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Obra_Click(sender As System.Object, e As System.EventArgs) Handles btn_Obra.Click

        Try
            frm_Nome = Me.Name & "_Obras"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing on an empty grid. Otherwise it opens the dialog for copying declaration
    ''' additions, with frm_Nome holding this form's plain name.
    ''' </summary>
    Private Sub btn_Replicar_Adicoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Replicar_Adicoes.Click

        Try

            If dgv_Detalhamento.RowCount <= 0 Then Return

            frm_Nome = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Outras_Notas_Copia_Declaracao_Adicao)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Controle_Exportacao_Item_Click(sender As System.Object, e As System.EventArgs) Handles btn_Controle_Exportacao_Item.Click

        Try

            If dgv_Detalhamento.RowCount <= 0 Then Return

            frm_Nome = Me.Name
            ' Unlike the other dialog buttons, this one opens its child through
            ' Centra_Detalhamento with 0 as the second argument.
            Centra_Detalhamento(frm_Outras_Notas_Itens_Exportacao_Draw, 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Excluir_Item_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir_Item.Click

        Try

            ' The delete action is triggered as a key press. The key name from
            ' Busca_Descricao_Tecla(Cd_Excluir) is wrapped in braces as SendKeys syntax, so a
            ' returned name such as F5 is sent as "{F5}" and handled by the form's own key
            ' handling.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' After the multiple-deletion dialog returns, the unavailable lots for the note are reloaded
    ''' into LotesIndisponiveis from TBL_NOTAS_EMITIDAS_ITENS, and Zerar_Valores_Rateio(False) runs
    ''' before the item is refreshed.
    ''' </summary>
    Private Sub btn_Excluir_Multiplos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir_Multiplos.Click

        Try
            frm_Nome = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)

            CarregarLotesQuantidadeIndisponivel(ed_Nota.Text, "TBL_NOTAS_EMITIDAS_ITENS", LotesIndisponiveis)

            Zerar_Valores_Rateio(False)

            ' The current-row index is moved back one before Atualiza_Item reads it, so a value of
            ' 5 becomes 4. Totals are recomputed afterwards, and Novo(2) runs last.
            Linha_Atual -= 1
            Atualiza_Item()
            Carrega_Totais_Itens()
            Novo(2)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Almoxarifado_Destino_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Almoxarifado_Destino.GotFocus

        ComFocus(Me, txt_Almoxarifado_Destino, "Código do Almoxarifado.", 0)

    End Sub

    Private Sub txt_Almoxarifado_Destino_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Almoxarifado_Destino.KeyDown

        Try

            ' The search key opens the destination-warehouse search, the same as clicking
            ' btn_Almoxarifado_Destino.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Almoxarifado_Destino_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Almoxarifado_Destino_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Almoxarifado_Destino.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Almoxarifado_Destino_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Almoxarifado_Destino.LostFocus

        SemFocus(Me, txt_Almoxarifado_Destino, 1)

    End Sub

    ''' <summary>
    ''' Unlike the origin warehouse, an empty box has no required-field message here. Empty text is
    ''' not numeric, so it only clears the label and the error icon.
    ''' </summary>
    Private Sub txt_Almoxarifado_Destino_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Almoxarifado_Destino.Validating

        Try

            If txt_Almoxarifado_Destino.Text = txt_DescCampo Then
                Exit Sub
            End If

            Dim RsPesq As New ADODB.Recordset
            Dim SQL As String = ""

            If IsNumeric(txt_Almoxarifado_Destino.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                Application.DoEvents()

                With RsPesq
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' Only company and X_PERMITE_VENDER = 1 are filtered here. There is no branch
                    ' filter and no per-user permission check, unlike the origin warehouse lookup.
                    SQL = "SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = " & txt_Almoxarifado_Destino.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (X_PERMITE_VENDER = 1)"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsPesq, SQL)

                    SQL = String.Empty

                    If RsPesq.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado_Destino, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Almoxarifado_Destino.Text = RsPesq("DS_ALMOXARIFADO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado_Destino, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                RsPesq = Nothing

            Else
                lbl_Almoxarifado_Destino.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado_Destino, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Almoxarifado_Destino_Click(sender As System.Object, e As System.EventArgs) Handles btn_Almoxarifado_Destino.Click

        Try

            ' The "_Almoxarifado_Destino" suffix tells the shared three-column search apart from
            ' the origin-warehouse search, which uses the same search form.
            frm_Nome = Me.Name & "_Almoxarifado_Destino"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' This button works only when ed_Item holds a number, and it opens the import-declaration
    ''' detail without setting frm_Nome first.
    ''' </summary>
    Private Sub btn_Declaracao_Importacao_Item_Click(sender As System.Object, e As System.EventArgs) Handles btn_Declaracao_Importacao_Item.Click

        Try
            If Not IsNumeric(ed_Item.Text) Then Return

            Centra_Detalhamento(frm_Outras_Notas_Itens_Declaracao_Importacao, 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Unlocking takes two gates. First the user flag X_Permitir_Usuario_Desbloquear_Registro must
    ''' be set, and then X_Autorizou_Credito must be True once the authorization dialog, opened with
    ''' frm_Chamou = "frm_Registro_Bloqueado", has returned.
    ''' </summary>
    Private Sub btn_Registro_Bloqueado_Edicao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Registro_Bloqueado_Edicao.Click

        Try
            If X_Permitir_Usuario_Desbloquear_Registro = False Then
                MsgBox("Usuário sem Permissão para Desbloquear Registro!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Chamou = "frm_Registro_Bloqueado"
            Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

            If X_Autorizou_Credito = False Then Exit Sub

            ' Once authorized, the edit action is triggered by sending the key for Cd_Editar, the
            ' same way the delete button sends Cd_Excluir. Errors here go to Trata_Erros with an
            ' empty form name.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "")
        End Try

    End Sub

    Private Sub txt_TabelaContabil_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_TabelaContabil.Validating

        Try

            If txt_TabelaContabil.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_TabelaContabil.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                Application.DoEvents()

                Dim RsPesq As New ADODB.Recordset
                Dim SQL As String

                With RsPesq
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                    ' Accepted tables must have NR_METODO_USO_MULTIPLA_CONTABILIZACAO equal to 0,
                    ' 1 or 3; a table with any other value there is reported as not found and
                    ' keeps focus in the box.
                    SQL = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_TabelaContabil.Text & " AND (NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 0 OR NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 1 OR NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 3) "

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsPesq, SQL)

                    SQL = String.Empty

                    If RsPesq.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_TabelaContabil.Text = RsPesq("DS_TABELA_CONTABIL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                RsPesq = Nothing

            Else
                lbl_TabelaContabil.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_TabelaContabil_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_TabelaContabil.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_TabelaContabil_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_TabelaContabil_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TabelaContabil.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_TabelaContabil_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_TabelaContabil.LostFocus

        SemFocus(Me, txt_TabelaContabil, 1)

    End Sub

    Private Sub txt_TabelaContabil_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_TabelaContabil.GotFocus

        ComFocus(Me, txt_TabelaContabil, "Tabela Contábil.", 1)

    End Sub

    Private Sub btn_TabelaContabil_Click(sender As System.Object, e As System.EventArgs) Handles btn_TabelaContabil.Click

        Try
            frm_Nome = Me.Name & "_Tabela_Contabil"
            ' The accounting-table search uses its own search form and passes
            ' "frm_Notas_Faturamento" instead of this form's name, while frm_Nome still carries
            ' this form's name with the "_Tabela_Contabil" suffix.
            Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Notas_Faturamento", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btnDetalhamentoSuspensaoImpostos_Click(sender As System.Object, e As System.EventArgs) Handles btnDetalhamentoSuspensaoImpostos.Click

        ' An enabled txt_Produto is treated as an item still being edited. Gravar(0, False) is
        ' tried first, and if the box is still enabled afterwards the record was not saved, so the
        ' dialog does not open.
        If txt_Produto.Enabled Then
            Gravar(0, False)

            If txt_Produto.Enabled Then Exit Sub
        End If

        ' AndAlso skips the numeric comparison when ed_Item is blank. Otherwise the text is
        ' converted for the comparison, so "3" opens the dialog while "0" does not.
        If ed_Item.Text.Trim() <> "" AndAlso ed_Item.Text > 0 Then

            ' The suspension dialog gets the note and item text and runs modally, so this handler
            ' waits until it is closed.
            Dim frm As New frmOutrasNotasItensSuspensaoTributos(ed_Nota.Text, ed_Item.Text)
            frm.ShowDialog()

        End If

    End Sub

    Private Sub txtAliquotaICMSStRetido_Validating(sender As System.Object, e As CancelEventArgs) Handles txtAliquotaICMSStRetido.Validating

        Try
            ' Formata_Campos runs whenever the field is left with a value other than
            ' txt_DescCampo. It does not set e.Cancel, so validation never holds focus here.
            If txtAliquotaICMSStRetido.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

End Class
