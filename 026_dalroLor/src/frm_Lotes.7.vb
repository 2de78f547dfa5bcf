' Event handlers for the lot form: checking the annual lot code, looking up a product by code or
' barcode, opening linked windows and deriving an expiry date. Code validation either jumps to an
' existing lot by setting Codigo_Pesquisado and calling Localizar, or appends the server year to
' the code. Product validation fills the description and subgroup from a recordset filtered by
' branch. Field errors live in frm_Principal.ErrorProvider, and btn_NotasFiscais_Click checks it
' before it opens the invoice detail.
Imports System.ComponentModel

Partial Public Class frm_Lotes
    Inherits System.Windows.Forms.Form

    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Dim Sql As String

        Try

            ' When the text still equals txt_DescCampo, nothing is checked and the error state
            ' stays as it was.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Codigo.Text) <> "" Then

                ' A code that already carries a slash loses its last five characters, taken to be
                ' the slash and a four-digit year, so the lookup below compares only the number
                ' part.
                If txt_Codigo.Text.IndexOf("/") >= 0 Then txt_Codigo.Text = Strings.Left(txt_Codigo.Text, Len(txt_Codigo.Text) - 5)

                'Checar Cadastro Existente "Lote Anual"
                Sql = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LOTE", "TBL_LOTES", "NR_LOTE_ANUAL = " & Val(txt_Codigo.Text) & " AND YEAR(DT_CADASTRO) = '" & Year(Busca_DataHora_Servidor(1)) & "'", "", "")

                ' Busca_Campo_Tabela returns CD_LOTE for a lot with this annual number created in
                ' the server's current year, so a numeric result means the code is taken. Val
                ' reads only the leading digits of the text.
                If IsNumeric(Sql) Then

                    MsgBox("Já Existe Lote com o Código Anual Informado!", vbInformation, My.Application.Info.Title)

                    'Passo Parametros Para Pesquisa do Registro Existente
                    Codigo_Pesquisado = Sql
                    ' Localizar loads the existing lot into the form, and the exit leaves the
                    ' error state untouched.
                    Localizar()

                    Exit Sub

                Else
                    ' A free number gets the slash and the server year appended, so the text
                    ' always matches the form the slash test below expects.
                    txt_Codigo.Text = txt_Codigo.Text & "/" & Year(Busca_DataHora_Servidor(1))
                End If
            End If

            'Código em Padrão Automático "Lote Anual"
            If txt_Codigo.Text.IndexOf("/") < 0 Then txt_Codigo.Text = ""

            ' Text without a slash, including whitespace-only text, was cleared just above, so an
            ' automatic annual code is requested. If that still yields nothing, the required-field
            ' error is set.
            If Trim(txt_Codigo.Text) = "" Then Get_Lote_Anual()

            If Trim(txt_Codigo.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo, "Descrição do Lote Anual é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' An empty message clears the error, so Verifica_ErrorProvider no longer counts
                ' this field.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo, "", ErrorIconAlignment.MiddleLeft)
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Each keystroke is replaced by the character whose code Numeros returns for the typed
        ' one.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Dim Sql As String
        Try

            ' An empty code flags the error but does not cancel, so focus can still leave the
            ' field.
            If txt_Produto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Produto.Text = ""
                Exit Sub
            End If

            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            ' The numeric test matters because the text is placed unquoted in the CD_MATERIAL
            ' comparison of the query.
            If IsNumeric(txt_Produto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                Dim rst As New ADODB.Recordset

                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' CD_FILIAL_MATERIAL is either null or a semicolon-separated list of branches.
                    ' The four LIKE patterns match Codigo_Filial alone, first, last or in the
                    ' middle, so "3;7;9" matches branch 7 through '%;7;%'.
                    Sql = "SELECT CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text &
                          " OR CD_CODBARRA = '" & txt_Produto.Text & "') AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "'" &
                          " OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                    Try
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, Sql)
                        Sql = String.Empty

                        ' A client-side cursor gives a real RecordCount. Zero rows cancel
                        ' validation, which keeps focus in the field.
                        If .RecordCount = 0 Then

                            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True

                        Else

                            ' If the code and the barcode match several rows, the first row fills
                            ' the labels.
                            lbl_Produto.Text = .Fields("DS_MATERIAL").Value

                            txt_SubGrupo.Text = .Fields("CD_SUBGRUPO").Value
                            lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value

                            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                        End If

                    Finally
                        ' The recordset is closed only when its State bitmask has the open flag,
                        ' so a failed open does not throw a second error here.
                        If (.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then .Close()
                    End Try
                End With

                rst = Nothing

            Else

                ' Non-numeric text flags the error without cancelling, unlike the not-found case.
                lbl_Produto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Produto_Click(sender As System.Object, e As System.EventArgs) Handles btn_Produto.Click
        Try

            ' frm_Nome tells the search form which form called it.
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_NotasFiscais_Click(sender As Object, e As EventArgs) Handles btn_NotasFiscais.Click

        Try

            ' A record with no numeric id is saved first. If saving still leaves no id, the
            ' invoice window is not opened.
            If Not IsNumeric(lbl_Cod.Text) Then

                Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            Else
                ' This prompt appears only when the user has X_ALTERAR permission and btn_Editar
                ' is disabled.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then Gravar(0)
                    End If
                End If
            End If

            ' The technician name goes into the error provider, so the pending-errors check below
            ' blocks on it too.
            If Trim(txt_NomeTecnico.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NomeTecnico, "Nome do Técnico para Laudo Análise é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            'Verificar se existe Dado Pendente no PE
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)

                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            ' The lot is reloaded by Localizar after Centra_Detalhamento returns, so the form
            ' shows the current data again.
            Centra_Detalhamento(frm_Lotes_Notas_Fiscais, 0)

            'passo parametros para pesquisa do registro existente
            Codigo_Pesquisado = lbl_Cod.Text

            Localizar()

        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only when a lot code is present.
        If Trim(txt_Codigo.Text) <> "" Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_Consulta_Estoque_Lotes_Click(sender As Object, e As EventArgs) Handles btn_Consulta_Estoque_Lotes.Click
        Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
    End Sub

    Private Sub btn_FichaDoLote_Click(sender As Object, e As EventArgs) Handles btn_FichaDoLote.Click
        Relatorio_Ficha_Lote()
    End Sub

    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        Copiar_Registro()
    End Sub

    Private Sub cmb_Validar_Data_Validade_GotFocus(sender As Object, e As EventArgs) Handles cmb_Validar_Data_Validade.GotFocus
        Try

            ' Without an expiry date the combo goes to its first item and "Sim" is removed. Once a
            ' date exists, "Sim" is added back, and the Contains test stops duplicates.
            If txt_DtValidade.Text = "" Then
                cmb_Validar_Data_Validade.SelectedIndex = 0
                cmb_Validar_Data_Validade.Items.Remove("Sim")
            Else
                If Not cmb_Validar_Data_Validade.Items.Contains("Sim") Then cmb_Validar_Data_Validade.Items.Add("Sim")
            End If


        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrPrazo_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrPrazo.Validating
        Try

            If Not String.IsNullOrWhiteSpace(txt_DtFabricacao.Text) AndAlso Not String.IsNullOrWhiteSpace(txt_NrPrazo.Text) Then
                ' Convert.ToInt16 throws on non-numeric or out-of-range text, and the Catch
                ' reports it. Zero or negative months leave the expiry date as it was.
                If Convert.ToInt16(txt_NrPrazo.Text) > 0 Then

                    ' DateAdd adds whole months and clamps the day, so day 31 plus one month gives
                    ' the last day of a 30-day month. Splitting on the space keeps only the date
                    ' part of the text.
                    txt_DtValidade.Text = String.Format("{0}", DateAdd(DateInterval.Month,
                                                                       CDbl(txt_NrPrazo.Text),
                                                                       Convert.ToDateTime(txt_DtFabricacao.Text)).ToString.Split(" "c)(0))

                    ' DoEvents lets the new expiry text repaint before validation moves on.
                    Application.DoEvents()
                End If
            End If

        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
