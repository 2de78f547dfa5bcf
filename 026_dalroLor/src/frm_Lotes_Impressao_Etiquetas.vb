' Lets a user print a chosen number of lot labels. It collects a lot code, product, net weight,
' fractionation date and quantity, writes one row per label into DBO.TMP_LOTES for the current
' user, and opens the label report filtered to that user. Printing runs through the form's KeyDown
' handler; the Print and Exit buttons only send the matching shortcut key, so keyboard and button
' follow the same path. Validating handlers check the lot against DBO.SEL_LOTES and normalise the
' numeric boxes through Formata_Campos, which Relatorio also calls before it reads them. When the
' form is opened from frm_Lotes, the Shown handler fills in the lot and product from that form.
Imports System.ComponentModel
Imports ADODB
Imports System.Reflection

Public Class frm_Lotes_Impressao_Etiquetas
    Dim TbPermissoes As New ADODB.Recordset
    Dim Ds_Estoque_Filiais, Ds_Estoque_Empresas As New DataSet
    Dim Bs_Estoque_Filiais, Bs_Estoque_Empresas As New BindingSource

    ''' <summary>
    ''' Points the navigation bar and buttons at the main form's shared image list so they use the
    ''' same icons as the menus. Any failure is reported through Trata_Erros instead of stopping the
    ''' form load.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.nav_Bar.ImageList = frm_Principal.img_Menus

            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the label rows and opens the report. Nothing happens without a numeric lot code.
    ''' Formata_Campos runs first so a non-numeric weight or quantity becomes 0 before CDbl reads
    ''' it, and a zero quantity then stops with a warning instead of producing an empty report.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(txt_Lote.Text) Then
                Exit Sub
            End If

            Call Formata_Campos()

            If CDbl(Me.txt_NrQuantidade.Text) <= 0 Then
                MsgBox("A Quantidade deve ser Maior que Zero [0].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print configuration dialog is opened before the temporary rows are rebuilt and
            ' before the report is launched.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' Rows are keyed by Codigo_Usuario. Deleting only this user's rows leaves other users'
            ' pending labels alone and keeps rows from an earlier run from printing again.
            CnBanco.Execute("DELETE FROM DBO.TMP_LOTES WHERE CD_USUARIO = " & Codigo_Usuario)

            ' Writes one row per label. The quantity text minus 1 is evaluated numerically, so a
            ' quantity of 3.00 gives the bound 2 and the loop writes rows 0, 1 and 2, which is
            ' three labels.
            For i = 0 To CInt(Me.txt_NrQuantidade.Text - 1)
                frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
                Application.DoEvents()

                ' A valid date is stored as yyMMdd text: six digits with the two-digit year first.
                ' A blank or invalid date goes to the other branch, which stores NULL in
                ' DT_FRACIONAMENTO_ETIQUETA.
                If IsDate(Me.txt_DtFracionamento.Text) Then
                    ' Single quotes in text values are doubled so each value stays inside its SQL
                    ' string literal. The weight goes through CDbl and any comma becomes a dot, so
                    ' a culture that shows 12,5 still sends 12.5. The combo's SelectedIndex is
                    ' stored as a number, and it is -1 when nothing is selected.
                    CnBanco.Execute("INSERT INTO DBO.TMP_LOTES (CD_USUARIO, CD_LOTE, DS_MATERIAL_ETIQUETA, NR_PESO_LIQUIDO_ETIQUETA, DS_FRACIONADOR, DT_FRACIONAMENTO_ETIQUETA, X_AMOSTRA_ETIQUETA) VALUES (" &
                               Codigo_Usuario & ", " & CLng(Me.txt_Lote.Text) & ", '" & Replace(Me.txt_Produto.Text, "'", "''") & "', " & Replace(CDbl(Me.txt_NrPeso_Liquido.Text), ",", ".") & ", '" & Replace(Me.txt_Fracionador.Text, "'", "''") & "', '" &
                               Format(CDate(Me.txt_DtFracionamento.Text), "yyMMdd") & "', " & CInt(Me.cmb_Fracionamento.SelectedIndex) & ")")
                Else
                    CnBanco.Execute("INSERT INTO DBO.TMP_LOTES (CD_USUARIO, CD_LOTE, DS_MATERIAL_ETIQUETA, NR_PESO_LIQUIDO_ETIQUETA, DS_FRACIONADOR, DT_FRACIONAMENTO_ETIQUETA, X_AMOSTRA_ETIQUETA) VALUES (" &
                               Codigo_Usuario & ", " & CLng(Me.txt_Lote.Text) & ", '" & Replace(Me.txt_Produto.Text, "'", "''") & "', " & Replace(CDbl(Me.txt_NrPeso_Liquido.Text), ",", ".") & ", '" & Replace(Me.txt_Fracionador.Text, "'", "''") & "', NULL, " & CInt(Me.cmb_Fracionamento.SelectedIndex) & ")")
                End If
            Next

            ' Both shared globals are set before Centra_Relatorio is called. The formula restricts
            ' SRE_TMP_LOTES_ETIQUETAS to this user's CD_USUARIO, which matches the rows just
            ' written.
            frm_Chamou = Me.Name
            Ds_Formula_Relatorio = "{SRE_TMP_LOTES_ETIQUETAS.CD_USUARIO} = " & Codigo_Usuario

            Call Centra_Relatorio("rel_Laudo_Analise_Etiqueta.lay", "ETIQUETA LOTES/LAUDO.", "Etiqueta Lotes/Laudo", Nothing, "", 0)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises the weight and quantity boxes. A non-numeric entry, including an empty one,
    ''' becomes 0, and then both boxes are rewritten with VB's named Standard format. Both fields
    ''' are reformatted no matter which one triggered the call, and Relatorio relies on this before
    ''' converting them.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(Me.txt_NrPeso_Liquido.Text) Then Me.txt_NrPeso_Liquido.Text = 0
            If Not IsNumeric(Me.txt_NrQuantidade.Text) Then Me.txt_NrQuantidade.Text = 0

            Me.txt_NrPeso_Liquido.Text = Format(Me.txt_NrPeso_Liquido.Text, "Standard")
            Me.txt_NrQuantidade.Text = Format(Me.txt_NrQuantidade.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Handles the shortcut keys for the form. Print, table-info and exit are matched against the
    ''' shared codes Cd_Imprimir, Cd_InfoTab and Cd_Sair, and each one fires only when Shift is not
    ''' held. The Print and Exit buttons reach this same handler through SendKeys.
    ''' </summary>
    Private Sub frm_Lotes_Impressao_Etiquetas_Financeiros_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            '----------------------------------------------------------------------------------------------------------------------------------------------
            'IMPRIMIR
            '----------------------------------------------------------------------------------------------------------------------------------------------
            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
            End If
            '----------------------------------------------------------------------------------------------------------------------------------------------
            'INFORMACAO DE TABELAS/CAMPOS
            '----------------------------------------------------------------------------------------------------------------------------------------------
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Shows table and field information for SEL_MATERIAIS_ESTOQUE_LOTES, then returns
                ' so the exit check below is not evaluated.
                Call Informacao_Tabelas(Me, "", "SEL_MATERIAIS_ESTOQUE_LOTES")
                Exit Sub
            End If
            '----------------------------------------------------------------------------------------------------------------------------------------------
            'FECHAR
            '----------------------------------------------------------------------------------------------------------------------------------------------
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Lotes_Impressao_Etiquetas_Financeiros_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press seen at form level is handed, together with the form, to the shared
            ' Enter_Tab routine.
            Call Enter_Tab(Me, e)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Setup order: menu hints, icons and saved form settings come first. The fractionation date
    ''' then defaults to the value returned by Busca_DataHora_Servidor(1), and Formata_Campos turns
    ''' the still-empty weight and quantity boxes into formatted zeros.
    ''' </summary>
    Private Sub frm_Lotes_Impressao_Etiquetas_Financeiros_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Dicas_BarraMenu(Me, Me.nav_Bar)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Me.txt_DtFracionamento.Text = Busca_DataHora_Servidor(1)
            Call Formata_Campos()

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies data only when the shared frm_Nome says the caller is frm_Lotes and that form's code
    ''' label holds a number. In that case the lot code, its description and the product are taken
    ''' from frm_Lotes. Otherwise the fields stay as Load left them.
    ''' </summary>
    Private Sub frm_Lotes_Impressao_Etiquetas_Financeiros_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "frm_Lotes"
                    If IsNumeric(frm_Lotes.lbl_Cod.Text) Then
                        Me.txt_Lote.Text = frm_Lotes.lbl_Cod.Text
                        Me.lbl_Lote.Text = frm_Lotes.txt_Lote.Text

                        Me.txt_Produto.Text = frm_Lotes.lbl_Produto.Text
                    End If
            End Select

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to btn_Imprimir despite its name. It sends the print shortcut, looked up with
    ''' Busca_Descricao_Tecla and wrapped in braces for SendKeys, so printing always goes through
    ''' the KeyDown handler.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Same pattern for exit: sending the Cd_Sair key makes the KeyDown handler close the
            ' form.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Limpar.Click
        Try
            Type_Cast(Me)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lote.GotFocus
        Call ComFocus(Me, Me.txt_Lote, "Código do Lote.", 0)
    End Sub

    Private Sub txt_Lote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Lote.KeyDown
        Try
            ' The search key inside the lot box opens the same lot search as the button beside it.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Lote_Click(sender, e)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lote.KeyPress
        ' Each typed character is passed to Numeros by its code and replaced by the code Numeros
        ' returns, so that filter decides what reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Lote_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lote.LostFocus
        Call SemFocus(Me, Me.txt_Lote, 1)
    End Sub

    ''' <summary>
    ''' Checks the lot code against DBO.SEL_LOTES. An empty box shows a required-field error and
    ''' clears the description but does not cancel, so focus can still leave. A value equal to the
    ''' shared txt_DescCampo is skipped. A non-numeric value only clears the description and the
    ''' error.
    ''' </summary>
    Private Sub txt_Lote_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Lote.Validating
        Try
            If Me.txt_Lote.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Lote, "Código do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.lbl_Lote.Text = ""
                Exit Sub
            End If

            If Me.txt_Lote.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(Me.txt_Lote.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                Application.DoEvents()

                Dim TbLote As New ADODB.Recordset
                Dim Consulta As String

                With TbLote
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO fetch the result locally, which lets
                    ' RecordCount below give the real number of rows.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Consulta = "SELECT DS_LOTE FROM DBO.SEL_LOTES WHERE CD_LOTE = " & CLng(Me.txt_Lote.Text)
                    Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbLote, Consulta)
                    Consulta = String.Empty

                    ' An unknown code sets e.Cancel. Focus stays in the box until a lot that
                    ' exists is entered or the box is emptied.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Lote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' A found lot shows its DS_LOTE in the label, and the error provider is
                        ' cleared by passing an empty message.
                        Me.lbl_Lote.Text = .Fields("DS_LOTE").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    TbLote = Nothing
                End With
            Else
                Me.lbl_Lote.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Lote, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Lote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Lote.Click
        Try
            ' Stores this form's name in the shared frm_Nome before opening the lot search. The
            ' Shown handler reads the same variable to recognise which form opened this one.
            frm_Nome = Me.Name

            Call Centra_Pesquisa_Sem_Maximizar(frm_PesqLotes)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFracionamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFracionamento.GotFocus
        Call ComFocus(Me, Me.txt_DtFracionamento, "Data de Fracionamento.", 0)
    End Sub

    Private Sub txt_DtFracionamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFracionamento.LostFocus
        Call SemFocus(Me, Me.txt_DtFracionamento, 1)
    End Sub

    Private Sub txt_DtFracionamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFracionamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A blank date is accepted, and Relatorio later stores it as NULL. Any other text must pass
    ''' Format_Data, which receives the box itself, and a failure cancels so focus stays on the
    ''' date.
    ''' </summary>
    Private Sub txt_DtFracionamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFracionamento.Validating
        Try
            If Me.txt_DtFracionamento.Text = txt_DescCampo Then
                Exit Sub
            End If

            If Trim(Me.txt_DtFracionamento.Text) <> "" Then
                If Not Format_Data(Me.txt_DtFracionamento, Me.txt_DtFracionamento.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, Me.txt_Produto, "Nome do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, Me.txt_Produto, 1)
    End Sub

    Private Sub txt_NrPeso_Liquido_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Liquido.GotFocus
        Call ComFocus(Me, Me.txt_NrPeso_Liquido, "Peso Líquido.", 0)
    End Sub

    Private Sub txt_NrPeso_Liquido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrPeso_Liquido.KeyPress
        ' Unlike the lot and date boxes, this filter also receives the active control's current
        ' text, so its result can depend on what has already been typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrPeso_Liquido_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Liquido.LostFocus
        Call SemFocus(Me, Me.txt_NrPeso_Liquido, 1)
    End Sub

    ''' <summary>
    ''' Reformats both numeric boxes when this one is validated. It never cancels, so any entry is
    ''' accepted and non-numeric text becomes 0.
    ''' </summary>
    Private Sub txt_NrPeso_Liquido_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrPeso_Liquido.Validating
        Try
            If Me.txt_NrPeso_Liquido.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrQuantidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.GotFocus
        Call ComFocus(Me, Me.txt_NrQuantidade, "Quantidade de Etiquetas.", 0)
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.LostFocus
        Call SemFocus(Me, Me.txt_NrQuantidade, 1)
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        ' Uses the same NumerosD filter as the weight box, given the current text of the focused
        ' control.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Behaves like the weight box. A quantity left at 0 passes here and is only rejected when
    ''' printing, by the check in Relatorio.
    ''' </summary>
    Private Sub txt_NrQuantidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            If Me.txt_NrQuantidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
