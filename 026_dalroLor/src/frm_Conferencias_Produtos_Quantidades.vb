''' <summary>
''' A dialog where the user confirms a quantity, and for the budget-delivery check also picks a
''' product, then writes the result back to the form that opened it. On load it stores the caller's
''' name taken from Variaveis.frm_Chamou, normalises the quantity box and fills the grid with active
''' materials whose barcode or identification matches the product typed on
''' frm_Orcamentos_Conferencia_Entrega and that belong to the current branch. On confirm it rejects
''' more than one flagged row and formats the quantity. If the caller's typed-quantity toggle is on,
''' it requires credit authorization. It then copies the quantity to the caller's label and closes.
''' Each handler sends exceptions to Trata_Erros with the failing method's name.
''' </summary>
Public Class frm_Conferencias_Produtos_Quantidades
    ''' <summary>
    ''' Caller name kept for the life of the dialog; cmd_Calcular_Click uses it to choose which form
    ''' receives the quantity.
    ''' </summary>
    Dim fmr_Chamou_Quantidade As String = ""
    '
    Dim TbPermissoes As New ADODB.Recordset
    '
    Dim Ds_Titulos As New DataSet
    Dim Bs_Titulos As New BindingSource 'Liga a grade aos dados
    Dim Dt_Adapter As OleDb.OleDbDataAdapter
    '
    Dim Ds_Titulos_Entregue As New DataSet
    Dim Bs_Titulos_Entregue As New BindingSource 'Liga a grade aos dados 
    Dim Dt_Adapter_Entregue As OleDb.OleDbDataAdapter
    '
    Dim X_Digitar_Quantidade As Boolean = False
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    ''' <summary>
    ''' When True, Carrega_Grid skips the Loading_Inicia/Loading_Fim pair.
    ''' </summary>
    Dim X_Importou_Coletor As Boolean = False
    Dim X_Informar_Data_Conferencia As Boolean = False
    Dim Linha_Atual As Integer
    Dim Ds_Observacoes As String
    ''' <summary>
    ''' When True, Carrega_Grid switches the grid to cell selection and colours each row by its
    ''' check status.
    ''' </summary>
    Dim X_Conferencia As Boolean = False
    '
    Public btnOkFormConferenciaClicked As Boolean = False
    '
    Private Sub Carrega_Grid(Optional X_Ocultar_Conferido As Boolean = False)
        ' Clears the dataset, reruns the material query and rebinds the grid through Bs_Titulos,
        ' so each call replaces the previous rows instead of appending to them.
        Try
            '
            frm_Principal.st_Status.Text = "Aguarde... Carregando Produtos."
            ' Lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()
            '
            If X_Importou_Coletor = False Then
                Call Loading_Inicia()
            End If
            '
            Ds_Titulos.Clear()
            '
            ' código do produto
            Set_Data_Pesquisa("SELECT CD_MATERIAL, DS_MATERIAL FROM DBO.SEL_MATERIAIS WHERE (CD_CODBARRA = '" & frm_Orcamentos_Conferencia_Entrega.txt_Produto.Text.Replace("'", "''") & "' OR CD_IDENTIFICACAO = '" & frm_Orcamentos_Conferencia_Entrega.txt_Produto.Text.Replace("'", "''") & "') AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')", _
                              Ds_Titulos, _
                              "DBO.TMP_ORCAMENTOS_ITENS_CONTROLE_ENTREGA", 0)
            '
            Bs_Titulos.DataSource = Ds_Titulos
            ' The query above matches CD_FILIAL_MATERIAL when it is null, equals the branch code,
            ' or holds it in a semicolon list. For branch 02 the three LIKE patterns accept
            ' "01;02", "02;05" and "01;02;05".
            Bs_Titulos.DataMember = Ds_Titulos.Tables("DBO.TMP_ORCAMENTOS_ITENS_CONTROLE_ENTREGA").TableName
            dgv_Produtos.DataSource = Bs_Titulos
            '
            If X_Conferencia = True Then
                '
                dgv_Produtos.SelectionMode = DataGridViewSelectionMode.CellSelect
                '
                Dim clr As Color = ColorTranslator.FromHtml("#D2FAD9")
                '
                For J As Long = 0 To dgv_Produtos.RowCount - 1
                    '
                    If X_Ocultar_Conferido = True Then
                        ' With X_Ocultar_Conferido every row is painted MistyRose, whatever its
                        ' status.
                        dgv_Produtos.Rows(J).DefaultCellStyle.BackColor = Color.MistyRose
                    Else
                        ' A row turns green only when X_GERAR is set and the collector quantity
                        ' equals the expected one. For example, expected 5 with collector 3 stays
                        ' MistyRose, as does any unflagged row.
                        If dgv_Produtos.Rows(J).Cells("X_GERAR").Value = True Then
                            '
                            If dgv_Produtos.Rows(J).Cells("NR_QUANTIDADE_COLETOR").Value = dgv_Produtos.Rows(J).Cells("NR_QUANTIDADE").Value Then
                                dgv_Produtos.Rows(J).DefaultCellStyle.BackColor = clr
                            Else
                                dgv_Produtos.Rows(J).DefaultCellStyle.BackColor = Color.MistyRose
                            End If
                            '
                        Else
                            '
                            dgv_Produtos.Rows(J).DefaultCellStyle.BackColor = Color.MistyRose
                            '
                        End If
                    End If
                    '
                Next
                '
            End If
            '
            If X_Importou_Coletor = False Then
                Call Loading_Fim()
            End If
            '
            Dim Campos As String = String.Empty
            '
            '
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            ' The message carries the method name so the error log shows which step failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Imagens()
        Try
            'declara imagens
            bar_Menu.ImageList = frm_Principal.img_Menus
            ' Icons are taken by position (7 and 9) from the main form's shared list, so
            ' reordering that list changes these buttons.
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub Formata_Campos()
        Try
            '
            st_Pesquisa.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            '
            If IsNumeric(txt_NrQuantidade.Text) = False Then txt_NrQuantidade.Text = 1
            ' Non-numeric text falls back to 1 before formatting. The pattern adds group
            ' separators and five decimals, so 1234.5 becomes 1,234.50000 under a comma-grouping,
            ' dot-decimal culture.
            txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,###0.00000")
            '
            st_Pesquisa.Text = "Pronto."
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Conferencias_Produtos_Quantidades_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Clears the shared caller globals so the next form opened does not inherit this
            ' dialog's values.
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Conferencias_Produtos_Quantidades_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try         ' exit
            ' Closes only on the configured exit key with Shift not held.
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then ' sair do formulário
                e.Handled = False : Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Conferencias_Produtos_Quantidades_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Select Case Asc(e.KeyChar)
                ' Enter moves focus like Tab; Escape (27) closes the form.
                Case 13 ' enter como tab
                    Call Enter_Tab(Me, e)
                Case 27 ' sair do formulário
                    Me.Close()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Conferencias_Produtos_Quantidades_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            '
            fmr_Chamou_Quantidade = Variaveis.frm_Chamou
            ' The global is cleared right after being copied so a later form does not treat this
            ' caller as its own. cmd_Calcular_Click sets it again to Me.Name before opening the
            ' authorization form.
            Variaveis.frm_Chamou = ""
            '
            Carrega_Imagens()
            Call Dicas_BarraMenu(Me, bar_Menu)
            ' Formatting runs before the grid load, so the quantity box already holds a valid
            ' number when the user sees the data.
            Call Carrega_Configuracoes_Formulario(Me)
            '
            Formata_Campos()
            '
            Carrega_Grid()
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Conferencias_Produtos_Quantidades_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            '
            If frm_Chamou = "" Then
                ' If no caller was recorded, this form's own name from frm_Nome is used instead.
                frm_Chamou = frm_Nome
            End If
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the exit key as a keystroke so closing goes through the same KeyDown path as
            ' the keyboard.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrQuantidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.GotFocus
        Call ComFocus(Me, Me.txt_NrQuantidade, "Informe a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.LostFocus
        Call SemFocus(Me, Me.txt_NrQuantidade, 1)
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        ' NumerosD receives the key code and the current text and returns the character to keep,
        ' replacing the keystroke before it reaches the box.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            ' Leaves the box untouched while its text equals txt_DescCampo.
            If txt_NrQuantidade.Text = txt_DescCampo Then Exit Sub
            '
            Call Formata_Campos()
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub cmd_Calcular_Click(sender As Object, e As EventArgs) Handles cmd_Calcular.Click

        ' Stops when more than one row is flagged; zero flagged rows still continue.
        If Not verificaLinhaUnicaSelecionada() Then
            Return
        End If

        Call Formata_Campos()
        '
        Select Case fmr_Chamou_Quantidade
            Case "frm_Conferencias_Produtos"
                ' When the caller is in typed-quantity mode, authorization is required first. A
                ' refusal exits without writing anything and leaves this dialog open.
                If frm_Conferencias_Produtos.btn_Digitar_Quantidade.Checked Then
                    Variaveis.frm_Chamou = Me.Name
                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If Variaveis.X_Autorizou_Credito = False Then
                        Exit Sub
                    End If
                End If
                frm_Conferencias_Produtos.lbl_NrQuantidade.Text = txt_NrQuantidade.Text
            Case "frm_Notas_Faturamento_Conferencia_Entrega"
                If frm_Notas_Faturamento_Conferencia_Entrega.btn_Digitar_Quantidade.Checked Then
                    Variaveis.frm_Chamou = Me.Name
                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If Variaveis.X_Autorizou_Credito = False Then
                        Exit Sub
                    End If
                End If
                frm_Notas_Faturamento_Conferencia_Entrega.lbl_NrQuantidade.Text = txt_NrQuantidade.Text
            Case "frm_Pedidos_Conferencia_Entrega"
                If frm_Pedidos_Conferencia_Entrega.btn_Digitar_Quantidade.Checked Then
                    Variaveis.frm_Chamou = Me.Name
                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If Variaveis.X_Autorizou_Credito = False Then
                        Exit Sub
                    End If
                End If
                frm_Pedidos_Conferencia_Entrega.lbl_NrQuantidade.Text = txt_NrQuantidade.Text
            Case "frm_Orcamentos_Conferencia_Entrega"
                If frm_Orcamentos_Conferencia_Entrega.btn_Digitar_Quantidade.Checked Then
                    Variaveis.frm_Chamou = Me.Name
                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If Variaveis.X_Autorizou_Credito = False Then
                        Exit Sub
                    End If
                End If
                ' Only this caller also receives the chosen product; the other three receive the
                ' quantity alone.
                frm_Orcamentos_Conferencia_Entrega.lbl_NrQuantidade.Text = txt_NrQuantidade.Text

                ' Copies the code and description of the flagged row. If no row is flagged, the
                ' caller's product fields keep their previous values.
                For i As Integer = 0 To (dgv_Produtos.RowCount - 1)

                    If dgv_Produtos.Rows(i).Cells("X_GERAR").Value Then
                        frm_Orcamentos_Conferencia_Entrega.txt_Produto.Text = dgv_Produtos.Rows(i).Cells("CD_MATERIAL").Value.ToString
                        frm_Orcamentos_Conferencia_Entrega.lbl_Produto.Text = dgv_Produtos.Rows(i).Cells("DS_MATERIAL").Value.ToString
                    End If

                Next

        End Select

        ' Also reached when the caller name matches no case, so the dialog closes without writing
        ' back.
        Close()
    End Sub

    Private Function verificaLinhaUnicaSelecionada() As Boolean

        ' Counts rows whose X_GERAR cell is set.
        Dim jmrLinhasSele As ULong = 0

        ' An empty grid skips the count and returns True.
        If dgv_Produtos.RowCount > 0 Then


            For i As Integer = 0 To dgv_Produtos.RowCount - 1
                If dgv_Produtos.Rows(i).Cells("X_GERAR").Value Then
                    jmrLinhasSele += 1
                End If
            Next
            '
            If jmrLinhasSele > 1 Then
                ' Two or more flagged rows block the operation after this notice; exactly one or
                ' none returns True.
                MsgBox("Selecionar apenas um item em cada operação!", MsgBoxStyle.Information, "Mivorio Sistemas")
                Return False
            End If

        End If

        Return True

    End Function

End Class
