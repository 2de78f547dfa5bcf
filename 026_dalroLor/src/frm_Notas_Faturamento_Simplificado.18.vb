' Manages the simplified billing-note form: it adds the client line and the Simples Nacional
' credit text to the notes box, routes keyboard commands, and runs the setup and teardown of the
' form. Each toolbar button sends the keystroke set up for its command, so mouse and keyboard both
' end in the KeyDown handler. The credit text uses two rates from TBL_IMPOSTOS and item bases
' summed per origin, all keyed by the code in txt_Codigo. The client-note update instead uses
' lbl_Cod. The shared recordsets TbNotaFaturamento, TbNotaFaturamento_Total and TbPermissoes are
' closed and cleared when the form closes.
Imports Mivorio.Empresarial.Design
Imports System.Windows.Forms
Imports System.Text
Imports ADODB
Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds "Cliente: code - fantasy name" from the current TbNotaFaturamento row to the notes and
    ''' writes the notes straight to TBL_NOTAS_FATURAMENTO. Any exception is passed to
    ''' Procedures.Trata_Erros instead of being raised.
    ''' </summary>
    Private Sub Observacao_Nome_Cliente()

        Try


            ' Guard against duplicates: if the code prefix is already in the notes, nothing
            ' changes. This makes repeated calls harmless. The check reads the current row before
            ' the row count is tested, so an exception here is handled by the Catch.
            If txt_OBS.Text.IndexOf("Cliente: " & TbNotaFaturamento.Fields("CD_CLIENTE").Value & " - ") >= 0 Then
                Exit Sub
            End If

            If TbNotaFaturamento.RecordCount > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observação Simples Nacional."
                Application.DoEvents()


                ' Empty or blank notes are replaced outright. Otherwise the client line is
                ' appended after a single space.
                If Trim(txt_OBS.Text) = "" Then
                    txt_OBS.Text = "Cliente: " & TbNotaFaturamento.Fields("CD_CLIENTE").Value & " - " & TbNotaFaturamento.Fields("DS_FANTASIA_CLIENTE").Value
                Else
                    txt_OBS.Text = txt_OBS.Text & " Cliente: " & TbNotaFaturamento.Fields("CD_CLIENTE").Value & " - " & TbNotaFaturamento.Fields("DS_FANTASIA_CLIENTE").Value
                End If
                ' Single quotes are doubled so that notes containing an apostrophe still form a
                ' valid SQL literal. The row is chosen by lbl_Cod, not txt_Codigo.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = '" & txt_OBS.Text.Trim.Replace("'", "''") & "' WHERE CD_LANCAMENTO = " & lbl_Cod.Text)
                ' Gets the same filter and table name as the UPDATE just above, so it runs right
                ' after the write.
                Procedures.GravarMD5("CD_LANCAMENTO = " & lbl_Cod.Text, "TBL_NOTAS_FATURAMENTO", "")

            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Function AliquotaComercio() As Decimal
        ' The rate is read as a string and converted with 0 as the fallback. A company with no tax
        ' row therefore produces a commerce rate of 0, which turns off commerce appropriation in
        ' PreencherObservacao.
        Dim aliquota As String = Funcoes.retornarValorConsulta(Of String)($"SELECT PR_CREDITO_SIMPLES_NACIONAL FROM TBL_IMPOSTOS WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa}", Nothing, False)
        Return Funcoes.ToDecimal(aliquota, 0D)

    End Function
    Private Function AliquotaIndustria() As Decimal
        ' Same lookup as AliquotaComercio, but reads the industry column.
        Dim aliquota As String = Funcoes.retornarValorConsulta(Of String)($"SELECT PR_CREDITO_SIMPLES_NACIONAL_INDUSTRIA FROM TBL_IMPOSTOS WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa}", Nothing, False)
        Return Funcoes.ToDecimal(aliquota, 0D)
    End Function

    Private Function CodigoLancamento() As Long
        ' Long.Parse throws on empty or non-numeric text. Every query below that is keyed on the
        ' note depends on this value.
        Return Long.Parse(txt_Codigo.Text.Trim())
    End Function

    Private Function ListaTipoItemNota() As List(Of String)
        ' Returns one item-type code per note item, so duplicates are kept. The list is empty when
        ' the note has no items.
        Return Funcoes.RetornarListaConsulta(Of String)($"SELECT TBL_MATERIAIS.CD_TIPO_ITEM
                                                  FROM TBL_NOTAS_FATURAMENTO_ITENS
                                                  JOIN TBL_MATERIAIS ON TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL
                                                  WHERE CD_LANCAMENTO = {CodigoLancamento()} ")
    End Function

    Private Function IsItensComercio() As Boolean
        Dim listaTipoItem As List(Of String) = ListaTipoItemNota()
        ' True when at least one item has a type outside 03 to 06. A note with types {"00","04"}
        ' is true here and also in IsItensIndustria.
        Return listaTipoItem.Where(Function(item As String) item <> "03" AndAlso item <> "04" AndAlso item <> "05" AndAlso item <> "06").Select(Function(item) item).Count > 0
    End Function
    Private Function IsItensIndustria() As Boolean
        Dim listaTipoItem As List(Of String) = ListaTipoItemNota()
        ' The complement of IsItensComercio: true when any item has type 03, 04, 05 or 06. Each
        ' call queries the database again.
        Return (listaTipoItem.Where(Function(item As String) item = "03" OrElse item = "04" OrElse item = "05" OrElse item = "06").Select(Function(item) item)).Count > 0
    End Function
    ''' <summary>
    ''' Builds the Simples Nacional credit statement and merges it into the notes box. It only edits
    ''' the text box; nothing is saved to the database here.
    ''' </summary>
    Private Sub PreencherObservacao(BaseSimplesNacional As String)
        Try
            Dim mensagemSimplesNacional As New StringBuilder
            Dim percentualComercio As Decimal = Me.AliquotaComercio()
            Dim percentualIndustria As Decimal = Me.AliquotaIndustria()
            Dim obsmensagem As String

            ' And, unlike AndAlso, runs both sides, so the item-type query runs even when the rate
            ' is 0. Appropriation needs both items of that origin and a positive rate.
            Dim permiteApropriacaoComercio As Boolean = IsItensComercio() And CDbl(percentualComercio) > 0
            Dim permiteApropriacaoIndustria As Boolean = IsItensIndustria() And CDbl(percentualIndustria) > 0

            ' The total adds both origins whatever the flags say; an origin with a zero rate adds
            ' 0. Example: a commerce base of 1000 at 2.5 gives 25, an industry base of 400 at 3
            ' gives 12, and the total is 37. Format "Standard" followed by CDbl rounds the result
            ' to two decimals.
            Dim totalCreditoIcmsSn As Double = CDbl(Format(RetornarAproveitamentoCreditoSN(CDbl(percentualComercio), True) + RetornarAproveitamentoCreditoSN(CDbl(percentualIndustria), False), "Standard"))
            mensagemSimplesNacional.Append($"EMPRESA OPTANTE PELO SIMPLES NACIONAL PERMITE O APROVEITAMENTO DO CRÉDITO DE ICMS NO VALOR DE R$ {totalCreditoIcmsSn}; NOS TERMOS DO ART. 23 DA LC 123/2006, CORRESPONDENTE À ALÍQUOTA ")

            If permiteApropriacaoComercio Then mensagemSimplesNacional.Append($"DE {percentualComercio}% PARA AS MERCADORIAS REVENDIDAS")
            ' " E " is added only when the commerce clause came before. With both flags set, the
            ' text ends "...REVENDIDAS E DE 3% PARA OS PRODUTOS INDUSTRIALIZADOS."
            If permiteApropriacaoIndustria Then mensagemSimplesNacional.Append($"{If(permiteApropriacaoComercio, " E ", "")}DE {percentualIndustria}% PARA OS PRODUTOS INDUSTRIALIZADOS.")


            ' The first 20 characters are searched for in the message itself, so this always
            ' evaluates to 0. The Substring calls below therefore return the whole of the existing
            ' notes.
            Dim inicio_Obs As Integer = (mensagemSimplesNacional.ToString().IndexOf(mensagemSimplesNacional.ToString.Substring(0, 20)))
            ' Branches are tried in order. If the total changes, the new message no longer
            ' matches, so it is appended after the old one rather than replacing it.
            If Not txt_OBS.Text = "" AndAlso mensagemSimplesNacional.Length < txt_OBS.Text.Length AndAlso txt_OBS.Text.Contains(mensagemSimplesNacional.ToString()) Then
                ' When the existing notes are longer than the message and already contain it, they
                ' are kept as they are and no message is added.
                obsmensagem = txt_OBS.Text.Substring(inicio_Obs, txt_OBS.Text.Length)
                txt_OBS.Text = obsmensagem

            ElseIf Not (txt_OBS.Text = "") AndAlso (mensagemSimplesNacional.Length <> txt_OBS.Text.Length) Then
                ' When the existing notes are shorter than the message, or longer without holding
                ' it, the message is appended directly with no separator.
                obsmensagem = txt_OBS.Text.Substring(inicio_Obs, txt_OBS.Text.Length)
                txt_OBS.Text = obsmensagem & mensagemSimplesNacional.ToString()

            Else
                ' Reached when the notes are empty, or when they are exactly as long as the
                ' message. Notes identical to the message are thus rewritten without doubling.
                txt_OBS.Text = mensagemSimplesNacional.ToString()

            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the ICMS credit for one origin as base / 100 * rate. Example: a base of 2000 at 1.25
    ''' gives 25.
    ''' </summary>
    Private Function RetornarAproveitamentoCreditoSN(aliquota As Double, origemComercio As Boolean) As Double
        Dim sql As New StringBuilder
        ' The base is the item total minus item and apportioned discounts, plus other charges,
        ' insurance and freight, summed over the note.
        sql.Append("SELECT SUM(VL_TOTAL - VL_DESCONTO_ITEM - VL_DESCONTO_RATEADO + VL_OUTRAS + VL_SEGURO + VL_FRETE) ")
        sql.Append("FROM TBL_NOTAS_FATURAMENTO_ITENS ")
        sql.Append("JOIN TBL_MATERIAIS ON TBL_MATERIAIS.CD_MATERIAL = TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL ")
        ' Only items with tax situation 101, 201 or 900 count towards the base.
        sql.Append("WHERE TBL_NOTAS_FATURAMENTO_ITENS.DS_SITTRIBUTARIA IN('101','201','900') AND ")
        ' origemComercio inserts NOT, so commerce counts every type outside 03 to 06 and industry
        ' counts those four types. This matches IsItensComercio and IsItensIndustria.
        sql.Append($"      TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = {CodigoLancamento()} AND TBL_MATERIAIS.CD_TIPO_ITEM {If(origemComercio, "NOT", "")} IN ('03','04' ,'05','06') ")

        ' 0 is passed as the default for the sum. When no items match, the credit falls back to
        ' that value.
        Return Funcoes.retornarValorConsulta(Of Double)(sql.ToString, 0, False) / 100 * aliquota
    End Function

    Private Sub frm_Notas_Faturamento_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' Runs while TbNotaFaturamento still refers to the recordset, before it is closed and
            ' set to Nothing.
            Procedures.Set_Registro_Bloqueado(True, 0, TbNotaFaturamento, Me)
            ' State 1 is the ADO open state. Only open recordsets are closed, which avoids an
            ' error on one that was never opened.
            If TbNotaFaturamento.State = 1 Then TbNotaFaturamento.Close()
            TbNotaFaturamento = Nothing

            If TbNotaFaturamento_Total.State = 1 Then TbNotaFaturamento_Total.Close()
            TbNotaFaturamento_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            ' These shared totals are reset so that values from this note do not carry over.
            Vl_Pre_Emprego = 0
            Vl_ICMS_Total_NF = 0

            Procedures.Libera_Form(Me)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Maps each configured command key to its action, and only fires when Shift is not held.
    ''' e.Handled stays False in every branch. The print key only falls into its branch and runs no
    ''' action.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0, False)
            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0, False)
            ElseIf e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' With alter permission and the edit button disabled, a record that exists in the
                ' table gets a save prompt before searching. Declining clears the form's
                ' validation errors.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Funcoes.Verifica_Localizar(lbl_Cod.Text, "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0, False)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' If validation errors remain, for example after a failed save, the search is
                ' abandoned.
                If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                ' Tells the search form which form called it. Localizar then loads whatever record
                ' was chosen.
                Variaveis.frm_Nome = Me.Name

                Procedures.Centra_Pesquisa(frm_PesqNotas_Faturamento, "frm_Notas_Faturamento_Simplificado", False, False)
                Localizar()

            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' The table name string is passed exactly as written, together with the view name.
                Procedures.Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTOTBL_NOTAS_FATURAMENTO", "SEL_NOTAS_FATURAMENTO")

            ElseIf e.KeyCode = Keys.Escape And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try

            ' The button sends its configured key, so this click ends up in the form's KeyDown
            ' handler like a keystroke.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")

        Catch ex As Exception
            Procedures.TratarException(ex, System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try

            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")

        Catch ex As Exception
            Procedures.TratarException(ex, System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try

            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try

            ' The caller is recorded before the key is sent, because the search path runs after
            ' this handler returns.
            Variaveis.frm_Chamou = Me.Name
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try

            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try

            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try

            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try

            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try

            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Refuses to open when the current company and branch have no active invoice series. Depending
    ''' on Variaveis.frm_Nome, it may also load a record and move straight on to the electronic
    ''' invoice.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' Cleared on every show, so automatic invoicing only happens when the quick-register
            ' caller sets it again below.
            X_Faturar_Automaticamente = False
            If Funcoes.Busca_Count("TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND " &
                                                               "CD_FILIAL = " & Variaveis.Codigo_Filial & " AND " &
                                                               "X_ATIVO = 1") <= 0 Then
                MsgBox("Nenhuma Série de Nota Fiscal esta Vinculada para a Filial Atual.", vbExclamation, My.Application.Info.Title)
                ' Disposes the form instead of closing it, and Exit Sub skips the caller checks.
                MyBase.Dispose()
                Exit Sub
            End If

            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO", "CHAMOU_CADASTRO_RAPIDO"
                    ' A searched code of 0 or less means there is nothing to load, and the form
                    ' stays empty.
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If

                    If Variaveis.frm_Nome = "CHAMOU_CADASTRO_RAPIDO" Then
                        ' The flag is set before Documento_NFE, which runs straight after loading
                        ' when the quick-register form is the caller.
                        X_Faturar_Automaticamente = True
                        Documento_NFE()
                    End If
            End Select

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
