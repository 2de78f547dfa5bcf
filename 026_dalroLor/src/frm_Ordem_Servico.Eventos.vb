' Wires the service order's secondary fields to their focus, key and validation handlers, and to
' the look-up and register screens they open. Most coded fields share one pattern. GotFocus and
' LostFocus call ComFocus and SemFocus. KeyPress rewrites the typed character. The Cd_Campo_Pesq
' key calls the same Click handler as the field's button. Validating turns a numeric code into the
' name shown in the matching label, or flags the field and cancels. State kept outside these
' handlers carries each hand-off: frm_Nome and frm_Chamou tell the opened screen who called it,
' Codigo_Pesquisado carries the code to show or reload, and MoedaCliente and Vl_Cotacao hold the
' loaded currency. Several buttons need a numeric code in lbl_Cod, and some reload the order
' through Localizar when they finish.
Imports System.ComponentModel

''' <summary>
''' Handlers of the service order's fields and buttons that had none: the launch date and the
''' arrival/departure hours, the block number, the cargo ports and destination country, the price
''' table, third party, work, currency, service type and referring vendor look-ups, the register
''' links, the agenda, the extra print models, the raw-material details and the trace of the
''' documents made from the order.
''' </summary>
Partial Public Class frm_Ordem_Servico

#Region "Data de Lançamento / Horas / Bloco"

    ''' <summary>
    ''' Each field's GotFocus passes the form, the field and its description to ComFocus, and its
    ''' LostFocus calls SemFocus with the same field, so keep the two paired when a field is added
    ''' or renamed.
    ''' </summary>
    Private Sub txt_DtLancamento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.GotFocus
        Call ComFocus(Me, txt_DtLancamento, "Data de Lançamento.", 0)
    End Sub
    Private Sub txt_DtLancamento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.LostFocus
        Call SemFocus(Me, txt_DtLancamento, 1)
    End Sub
    Private Sub txt_DtLancamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        ' The typed character is replaced by the character whose code Numeros returns for it.
        ' Whatever Numeros maps a key to is what reaches the box, and the same line screens every
        ' numeric field in this file.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtLancamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtLancamento.Validating
        Try
            ' Gravar requires the launch date, so an empty one only shows the icon.
            If Trim(txt_DtLancamento.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "Data de Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' Format_Data gets both the box and its text. A False result cancels, so focus stays
            ' in the date field until a date is accepted.
            If Not Format_Data(txt_DtLancamento, txt_DtLancamento.Text) Then
                e.Cancel = True
                Exit Sub
            End If
        Catch ex As Exception
            ' Any exception goes to Trata_Erros with the handler's name taken by reflection.
            ' Cancel keeps whatever value it had, so an error does not trap focus in the field.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_HrChegada_GotFocus(sender As Object, e As EventArgs) Handles txt_HrChegada.GotFocus
        Call ComFocus(Me, txt_HrChegada, "Hora de Chegada.", 0)
    End Sub
    Private Sub txt_HrChegada_LostFocus(sender As Object, e As EventArgs) Handles txt_HrChegada.LostFocus
        Call SemFocus(Me, txt_HrChegada, 1)
    End Sub
    Private Sub txt_HrChegada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_HrChegada.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The arrival hour is optional: only a filled-in value is checked by Format_Hora, and an empty
    ''' one just clears the error icon.
    ''' </summary>
    Private Sub txt_HrChegada_Validating(sender As Object, e As CancelEventArgs) Handles txt_HrChegada.Validating
        Try
            If Trim(txt_HrChegada.Text) <> "" Then
                ' A False answer from Format_Hora cancels, so focus stays in the field until the
                ' hour is accepted or erased.
                If Format_Hora(txt_HrChegada, txt_HrChegada.Text) = False Then e.Cancel = True
            Else
                ' The empty message clears any icon left by an earlier bad hour, so erasing a
                ' wrong value lets focus move on.
                Provider_Erro(frm_Principal.ErrorProvider, txt_HrChegada, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_HrSaida_GotFocus(sender As Object, e As EventArgs) Handles txt_HrSaida.GotFocus
        Call ComFocus(Me, txt_HrSaida, "Hora de Saída.", 0)
    End Sub
    Private Sub txt_HrSaida_LostFocus(sender As Object, e As EventArgs) Handles txt_HrSaida.LostFocus
        Call SemFocus(Me, txt_HrSaida, 1)
    End Sub
    Private Sub txt_HrSaida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_HrSaida.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Same rule as the arrival hour: checked only when filled in, cancelled when Format_Hora
    ''' rejects it, icon cleared when empty.
    ''' </summary>
    Private Sub txt_HrSaida_Validating(sender As Object, e As CancelEventArgs) Handles txt_HrSaida.Validating
        Try
            If Trim(txt_HrSaida.Text) <> "" Then
                If Format_Hora(txt_HrSaida, txt_HrSaida.Text) = False Then e.Cancel = True
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_HrSaida, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrBloco_GotFocus(sender As Object, e As EventArgs) Handles txt_NrBloco.GotFocus
        Call ComFocus(Me, txt_NrBloco, "Número do Bloco da Ordem de Serviço.", 0)
    End Sub
    Private Sub txt_NrBloco_LostFocus(sender As Object, e As EventArgs) Handles txt_NrBloco.LostFocus
        Call SemFocus(Me, txt_NrBloco, 1)
    End Sub
    ''' <summary>
    ''' The block number is screened through Numeros like the other numeric fields.
    ''' </summary>
    Private Sub txt_NrBloco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrBloco.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region

#Region "Portos e País de Destino da Carga"

    Private Sub txt_Porto_Origem_Carga_GotFocus(sender As Object, e As EventArgs) Handles txt_Porto_Origem_Carga.GotFocus
        Call ComFocus(Me, txt_Porto_Origem_Carga, "Nome do Porto de Origem da Carga.", 1)
    End Sub
    Private Sub txt_Porto_Origem_Carga_LostFocus(sender As Object, e As EventArgs) Handles txt_Porto_Origem_Carga.LostFocus
        Call SemFocus(Me, txt_Porto_Origem_Carga, 1)
    End Sub
    Private Sub txt_Porto_Origem_Carga_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Porto_Origem_Carga.KeyPress
        ' The port names are text, so Letras, called with the character and False, screens the
        ' keys here instead of Numeros.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Porto_Destino_Carga_GotFocus(sender As Object, e As EventArgs) Handles txt_Porto_Destino_Carga.GotFocus
        Call ComFocus(Me, txt_Porto_Destino_Carga, "Nome do Porto de Destino da Carga.", 1)
    End Sub
    Private Sub txt_Porto_Destino_Carga_LostFocus(sender As Object, e As EventArgs) Handles txt_Porto_Destino_Carga.LostFocus
        Call SemFocus(Me, txt_Porto_Destino_Carga, 1)
    End Sub
    Private Sub txt_Porto_Destino_Carga_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Porto_Destino_Carga.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Pais_Destino_Carga_GotFocus(sender As Object, e As EventArgs) Handles txt_Pais_Destino_Carga.GotFocus
        Call ComFocus(Me, txt_Pais_Destino_Carga, "Código do País de Destino da Carga.", 1)
    End Sub
    Private Sub txt_Pais_Destino_Carga_LostFocus(sender As Object, e As EventArgs) Handles txt_Pais_Destino_Carga.LostFocus
        Call SemFocus(Me, txt_Pais_Destino_Carga, 1)
    End Sub
    Private Sub txt_Pais_Destino_Carga_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Pais_Destino_Carga.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq opens the same country search as the button, with the
    ''' same sender and arguments.
    ''' </summary>
    Private Sub txt_Pais_Destino_Carga_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Pais_Destino_Carga.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Pais_Destino_Carga_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The country code is resolved to its name when focus leaves. A numeric code that is not found
    ''' keeps focus in the field, and a non-numeric or empty entry clears the name and is accepted.
    ''' </summary>
    Private Sub txt_Pais_Destino_Carga_Validating(sender As Object, e As CancelEventArgs) Handles txt_Pais_Destino_Carga.Validating
        Try
            ' When the box holds txt_DescCampo, validation stops here and leaves the label and
            ' error icon as they were.
            If txt_Pais_Destino_Carga.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Pais_Destino_Carga.Text) Then
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando País de Destino da Carga."
                System.Windows.Forms.Application.DoEvents()
                ' The code is the query's single ? parameter. For "105" the query runs with
                ' CLng("105") = 105. A text that IsNumeric accepts but that does not fit a Long
                ' makes CLng throw, and the Catch below reports it without cancelling.
                Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_PAIS FROM DBO.TBL_ENDERECO_PAIS WHERE CD_PAIS = ?", CLng(txt_Pais_Destino_Carga.Text))
                If Descricao Is Nothing Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pais_Destino_Carga, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling after the error icon keeps focus here until a known code is typed
                    ' or the field is emptied.
                    e.Cancel = True
                Else
                    lbl_Pais_Destino_Carga.Text = CStr(Descricao)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pais_Destino_Carga, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Non-numeric input, including an empty box, clears both the name and the icon, so
                ' the country may be left blank.
                lbl_Pais_Destino_Carga.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pais_Destino_Carga, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Tabela de Preço"

    Private Sub txt_Tabela_Preco_GotFocus(sender As Object, e As EventArgs) Handles txt_Tabela_Preco.GotFocus
        Call ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", 1)
    End Sub
    Private Sub txt_Tabela_Preco_LostFocus(sender As Object, e As EventArgs) Handles txt_Tabela_Preco.LostFocus
        Call SemFocus(Me, txt_Tabela_Preco, 1)
    End Sub
    ''' <summary>
    ''' The Cd_Campo_Pesq key opens the price-table search through the button handler.
    ''' </summary>
    Private Sub txt_Tabela_Preco_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tabela_Preco.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Tabela_Preco_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Tabela_Preco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Same flow as the country: a numeric code becomes the table name, an unknown one cancels, and
    ''' anything else clears the label.
    ''' </summary>
    Private Sub txt_Tabela_Preco_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tabela_Preco.Validating
        Try
            If txt_Tabela_Preco.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Tabela_Preco.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                System.Windows.Forms.Application.DoEvents()
                ' Only active price tables match, as on the simplified service order.
                Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO = ? AND X_ATIVO = 1", CLng(txt_Tabela_Preco.Text))
                If Descricao Is Nothing Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Tabela_Preco.Text = CStr(Descricao)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Tabela_Preco.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' frm_Nome gets the bare form name here, while most other searches in this file append a
    ''' suffix naming the field.
    ''' </summary>
    Private Sub btn_Tabela_Preco_Click(sender As Object, e As EventArgs) Handles btn_Tabela_Preco.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqTabela_Preco, "frm_Tabela_Precos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Terceiro"

    Private Sub txt_Terceiro_GotFocus(sender As Object, e As EventArgs) Handles txt_Terceiro.GotFocus
        Call ComFocus(Me, txt_Terceiro, "Código ou Nome do Terceiro.", 1)
    End Sub
    Private Sub txt_Terceiro_LostFocus(sender As Object, e As EventArgs) Handles txt_Terceiro.LostFocus
        Call SemFocus(Me, txt_Terceiro, 1)
    End Sub
    Private Sub txt_Terceiro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Terceiro.KeyPress
        ' A name may be typed: the entity search opens with it (see frm_PesqEntidades).
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    ''' <summary>
    ''' The search key opens the entity search for the third party.
    ''' </summary>
    Private Sub txt_Terceiro_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Terceiro.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Terceiro_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Terceiro_Validating(sender As Object, e As CancelEventArgs) Handles txt_Terceiro.Validating
        Try
            If txt_Terceiro.Text = txt_DescCampo Then Exit Sub
            ' A numeric entry is looked up as an entity code in TBL_ENTIDADES, the table the
            ' referring vendor is also checked against.
            If IsNumeric(txt_Terceiro.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Terceiro."
                System.Windows.Forms.Application.DoEvents()
                Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ?", CLng(txt_Terceiro.Text))
                If Descricao Is Nothing Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Terceiro, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Terceiro.Text = CStr(Descricao)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Terceiro, "", ErrorIconAlignment.MiddleLeft)
                End If
            ElseIf Trim(txt_Terceiro.Text) <> "" Then
                ' A typed name opens the entity search with it; nothing chosen empties the field.
                Call btn_Terceiro_Click(sender, e)
                ' If the field still holds no number once the search returns, both field and label
                ' are emptied. Typing "Silva" and closing the search without a choice leaves the
                ' field blank, and no error is raised.
                If Not IsNumeric(txt_Terceiro.Text) Then
                    txt_Terceiro.Text = ""
                    lbl_Terceiro.Text = ""
                End If
            Else
                ' Only a blank field reaches this branch, and it clears the name and the error
                ' icon.
                lbl_Terceiro.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Terceiro, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' frm_PesqEntidades also serves the referring-vendor search with another title and register
    ''' name, so its caption is set before every open and frm_Nome carries the "_Terceiro" suffix.
    ''' </summary>
    Private Sub btn_Terceiro_Click(sender As Object, e As EventArgs) Handles btn_Terceiro.Click
        Try
            frm_Nome = Me.Name & "_Terceiro"
            frm_PesqEntidades.Text = "Pesquisa Entidades"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Obra"

    Private Sub txt_Obra_GotFocus(sender As Object, e As EventArgs) Handles txt_Obra.GotFocus
        Call ComFocus(Me, txt_Obra, "Código da Obra.", 1)
    End Sub
    Private Sub txt_Obra_LostFocus(sender As Object, e As EventArgs) Handles txt_Obra.LostFocus
        Call SemFocus(Me, txt_Obra, 1)
    End Sub
    Private Sub txt_Obra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Obra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The search key opens the work search through btn_Obra_Click.
    ''' </summary>
    Private Sub txt_Obra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Obra.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Obra_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A numeric work code becomes its description from TBL_OBRAS. An unknown code cancels, and
    ''' anything else clears the label and icon.
    ''' </summary>
    Private Sub txt_Obra_Validating(sender As Object, e As CancelEventArgs) Handles txt_Obra.Validating
        Try
            If txt_Obra.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Obra.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                System.Windows.Forms.Application.DoEvents()
                Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = ?", CLng(txt_Obra.Text))
                If Descricao Is Nothing Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Obra.Text = CStr(Descricao)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Obra.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' frm_PesqPadrao is opened here and for the currency and service-type fields too. Between
    ''' those calls only the suffix on frm_Nome and the register name differ.
    ''' </summary>
    Private Sub btn_Obra_Click(sender As Object, e As EventArgs) Handles btn_Obra.Click
        Try
            frm_Nome = Me.Name & "_Obras"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Moeda"

    Private Sub txt_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_Moeda.GotFocus
        Call ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub
    Private Sub txt_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_Moeda.LostFocus
        Call SemFocus(Me, txt_Moeda, 1)
    End Sub
    ''' <summary>
    ''' The search key opens the currency search through the button handler.
    ''' </summary>
    Private Sub txt_Moeda_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Moeda_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Moeda_Validating(sender As Object, e As CancelEventArgs) Handles txt_Moeda.Validating
        Try
            ' No currency (empty or 0) clears code and name, as the simplified service order does.
            If String.IsNullOrEmpty(txt_Moeda.Text) OrElse (IsNumeric(txt_Moeda.Text) AndAlso CLng(txt_Moeda.Text) = 0) Then
                txt_Moeda.Text = String.Empty
                lbl_Moeda.Text = String.Empty
                Exit Sub
            End If
            ' A field showing txt_DescCampo skips the look-up, after the empty-or-zero test above
            ' has had its chance to clear it.
            If txt_Moeda.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Moeda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                System.Windows.Forms.Application.DoEvents()

                ' CarregarMoeda gets the code text and the current Vl_Cotacao, and its result
                ' replaces MoedaCliente, which the quote-update button below also loads into.
                ' Nothing, or a currency without a singular description, counts as not found.
                MoedaCliente = Financeiro.Moedas.Moeda.CarregarMoeda(txt_Moeda.Text, Vl_Cotacao)

                If IsNothing(MoedaCliente) OrElse IsNothing(MoedaCliente.Ds_Moeda_Singular) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The latest quote value is stored on the currency and copied into Vl_Cotacao
                    ' and txt_VlCotacao. Accepting a currency therefore overwrites any quote
                    ' already on the form. If ObterValorUltimaCotacao gives 5.1234, the field
                    ' shows 5.1234.
                    MoedaCliente.Vl_Ultima_Cotacao = MoedaCliente.ObterValorUltimaCotacao()
                    Vl_Cotacao = MoedaCliente.Vl_Ultima_Cotacao
                    lbl_Moeda.Text = MoedaCliente.Ds_Moeda_Singular
                    txt_VlCotacao.Text = Vl_Cotacao
                    ' An empty quote list only warns and the currency is still accepted. When
                    ' Cotacoes is Nothing, no warning is shown at all.
                    If Not IsNothing(MoedaCliente.Cotacoes) AndAlso MoedaCliente.Cotacoes.Count() = 0 Then
                        Call MsgBox("Nenhuma Cotação de Moeda Localizada!", vbExclamation, My.Application.Info.Title)
                    End If
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Non-numeric text clears only the name and the icon, and the typed text stays in
                ' the box.
                lbl_Moeda.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Moeda_Click(sender As Object, e As EventArgs) Handles btn_Moeda.Click
        Try
            frm_Nome = Me.Name & "_Moeda"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the currency's latest quote to the saved order's product and service items, then
    ''' reloads the order so the form shows the stored values.
    ''' </summary>
    Private Sub btn_Atualizar_Valor_Ultima_Cotacao_Click(sender As Object, e As EventArgs) Handles btn_Atualizar_Valor_Ultima_Cotacao.Click
        Try
            ' Status is compared as text. An order in status "2" refuses the update unless
            ' X_OBS_Transporte is set.
            If ed_Status.Text = "2" AndAlso Not X_OBS_Transporte Then
                Call MsgBox("Status não Permite Atualização no Valor da Cotação de Moeda!", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' Without a saved order code or a numeric currency the button does nothing and shows
            ' no message.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If Not IsNumeric(txt_Moeda.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Valor Última Cotação."
            System.Windows.Forms.Application.DoEvents()

            ' The currency is loaded again here, so the latest quote is read as the database holds
            ' it now, not as it stood when the field was validated.
            MoedaCliente = Financeiro.Moedas.Moeda.CarregarMoeda(txt_Moeda.Text, Vl_Cotacao)

            If MoedaCliente.Cotacoes.Count() = 0 Then
                Call MsgBox("Nenhuma Cotação de Moeda Localizada!", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' A latest quote of zero or less stops the update with a message, before anything is
            ' written.
            If MoedaCliente.UltimaCotacao.Vl_Cotacao <= 0 Then
                Call MsgBox("Valor da Última Cotação é Menor ou Igual a Zero!" & vbNewLine &
                            "Atualização não pode ser Realizada", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' Confirmation is asked only when the stored value differs from the latest quote. With
            ' a stored 5.10 and a latest 5.25, the box shows the quote date and 5.2500 and lets
            ' the user decline. When the values are equal, the update runs without asking.
            If MoedaCliente.Vl_Ultima_Cotacao <> MoedaCliente.UltimaCotacao.Vl_Cotacao Then
                If MsgBox("Confirma Atualizar o Valor da Cotação " & NomeTela & "?" & vbNewLine &
                          "Data Última Cotação: " & Format(MoedaCliente.UltimaCotacao.Dt_Cotacao, "dd/MM/yyyy") & vbNewLine &
                          "Valor Última Cotação: " & Format(Convert.ToDouble(MoedaCliente.UltimaCotacao.Vl_Cotacao), "#,####0.0000"), vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' The two item tables are updated by separate calls with the same header table and key
            ' column CD_ORDEM. Both calls run before their results are tested, so the second still
            ' runs when the first returns False.
            Dim Yn_atl_1 As Boolean = MoedaCliente.AtualizarItensComUltimaCotacao(NomeTela, "TBL_ORDEM_SERVICO", "TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM", lbl_Cod.Text)
            Dim Yn_atl_2 As Boolean = MoedaCliente.AtualizarItensComUltimaCotacao(NomeTela, "TBL_ORDEM_SERVICO", "TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM", lbl_Cod.Text)
            ' The success message appears if at least one of the two calls returned True.
            If Yn_atl_1 Or Yn_atl_2 Then
                Call MsgBox("VALORES DA COTAÇÃO DA ORDEM DE SERVIÇO ATUALIZADA COM SUCESSO!", vbInformation, My.Application.Info.Title)
            End If

            ' The order is reloaded whatever the update returned, so the form shows what is now
            ' stored.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Tipo de Atendimento"

    Private Sub txt_Tipo_Atendimento_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Atendimento.GotFocus
        Call ComFocus(Me, txt_Tipo_Atendimento, "Código do Tipo de Atendimento.", 1)
    End Sub
    Private Sub txt_Tipo_Atendimento_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Atendimento.LostFocus
        Call SemFocus(Me, txt_Tipo_Atendimento, 1)
    End Sub
    Private Sub txt_Tipo_Atendimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo_Atendimento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The search key opens the service-type search through btn_Tipo_Atendimento_Click.
    ''' </summary>
    Private Sub txt_Tipo_Atendimento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo_Atendimento.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Tipo_Atendimento_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The "_Tipo_Atendimento" suffix on frm_Nome is what separates this call from the other
    ''' frm_PesqPadrao searches.
    ''' </summary>
    Private Sub btn_Tipo_Atendimento_Click(sender As Object, e As EventArgs) Handles btn_Tipo_Atendimento.Click
        Try
            frm_Nome = Me.Name & "_Tipo_Atendimento"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Atendimento", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Vendedor Indicador de Venda"

    Private Sub txt_Vendedor_Indicador_Venda_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor_Indicador_Venda.GotFocus
        Call ComFocus(Me, txt_Vendedor_Indicador_Venda, "Código do Vendedor que Indicou a Venda.", 0)
    End Sub
    Private Sub txt_Vendedor_Indicador_Venda_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor_Indicador_Venda.LostFocus
        Call SemFocus(Me, txt_Vendedor_Indicador_Venda, 1)
    End Sub
    Private Sub txt_Vendedor_Indicador_Venda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The search key calls btn_Indicador_Venda_Click, the handler whose name differs from the
    ''' field's.
    ''' </summary>
    Private Sub txt_Vendedor_Indicador_Venda_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Indicador_Venda_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Vendedor_Indicador_Venda_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendedor_Indicador_Venda.Validating
        Try
            If txt_Vendedor_Indicador_Venda.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                System.Windows.Forms.Application.DoEvents()
                ' The query has no further filter, so any code in TBL_ENTIDADES is accepted here,
                ' exactly as for the third party.
                Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ?", CLng(txt_Vendedor_Indicador_Venda.Text))
                If Descricao Is Nothing Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Vendedor_Indicador_Venda.Text = CStr(Descricao)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Non-numeric input clears only the name. Any error icon from an earlier unknown
                ' code is left in place.
                lbl_Vendedor_Indicador_Venda.Text = ""
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The entity search gets the vendors' title and the frm_Vendedor register name. The
    ''' "_Vendedor_Indicador_Venda" suffix ties the choice to this field rather than to the third
    ''' party.
    ''' </summary>
    Private Sub btn_Indicador_Venda_Click(sender As Object, e As EventArgs) Handles btn_Indicador_Venda.Click
        Try
            frm_Nome = Me.Name & "_Vendedor_Indicador_Venda"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Links dos Cadastros"

    ''' <summary>
    ''' Every register link sets frm_Nome to "CHAMOU_CADASTRO" and passes the field's code through
    ''' Codigo_Pesquisado only when it is numeric. Otherwise Codigo_Pesquisado keeps whatever value
    ''' it already held.
    ''' </summary>
    Private Sub lkb_Cliente_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Cliente.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Cliente.Text) Then Codigo_Pesquisado = txt_Cliente.Text
        ' Client and third party both go through Get_Tela_Padrao(0) with frm_Chamou set to this
        ' form. The other links open a specific register form through CentraMDIFilho.
        Call Get_Tela_Padrao(0)
    End Sub
    Private Sub lkb_Carteira_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Carteira.Text) Then Codigo_Pesquisado = txt_Carteira.Text
        Call CentraMDIFilho(frm_Principal, frm_Carteira, 0)
    End Sub
    Private Sub lkb_Forma_Pagamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_FrPagto.Text) Then Codigo_Pesquisado = txt_FrPagto.Text
        Call CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)
    End Sub
    Private Sub lkb_Vendedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Vendedor.Text) Then Codigo_Pesquisado = txt_Vendedor.Text
        Call CentraMDIFilho(frm_Principal, frm_Vendedor, 0)
    End Sub
    ''' <summary>
    ''' The referring vendor opens the same frm_Vendedor register as the seller link, and only the
    ''' field the code comes from differs.
    ''' </summary>
    Private Sub lkb_Indicador_Venda_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Indicador_Venda.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then Codigo_Pesquisado = txt_Vendedor_Indicador_Venda.Text
        Call CentraMDIFilho(frm_Principal, frm_Vendedor, 0)
    End Sub
    Private Sub lkb_Obra_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Obra.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Obra.Text) Then Codigo_Pesquisado = txt_Obra.Text
        Call CentraMDIFilho(frm_Principal, frm_Obras, 0)
    End Sub
    Private Sub lkb_Terceiro_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Terceiro.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Terceiro.Text) Then Codigo_Pesquisado = txt_Terceiro.Text
        Call Get_Tela_Padrao(0)
    End Sub
    ''' <summary>
    ''' Unlike the carteira, payment, vendor, work and vehicle links, this link also sets frm_Chamou
    ''' before opening the price-table register.
    ''' </summary>
    Private Sub lkb_Tabela_Preco_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Tabela_Preco.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Tabela_Preco.Text) Then Codigo_Pesquisado = txt_Tabela_Preco.Text
        Call CentraMDIFilho(frm_Principal, frm_Tabela_Precos, 0)
    End Sub
    Private Sub lkb_Veiculo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Veiculo.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Veiculo.Text) Then Codigo_Pesquisado = txt_Veiculo.Text
        Call CentraMDIFilho(frm_Principal, frm_Transportador_Veiculos, 0)
    End Sub
    ''' <summary>
    ''' The brand register opens modally, so the lines after CentraMDIFilho_Modal run once it
    ''' closes.
    ''' </summary>
    Private Sub lkb_Marca_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Marca.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        ' Here the code is converted with CLng before going into Codigo_Pesquisado, while the
        ' other links assign the text itself.
        If IsNumeric(txt_Marca.Text) Then Codigo_Pesquisado = CLng(txt_Marca.Text)
        ' The field's current error text is saved before the register opens, so it can be put back
        ' afterwards.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Marca))
        CentraMDIFilho_Modal(frm_Materiais_Marca)
        ' A field holding txt_DescCampo gets its saved error back. A numeric one is validated
        ' again, to refresh the brand's name, and receives focus. The Cancel set by that
        ' validation is discarded with the throwaway argument.
        If txt_Marca.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, txt_Provider, ErrorIconAlignment.MiddleLeft)
        ElseIf IsNumeric(txt_Marca.Text) Then
            Call txt_Marca_Validating(Me, New CancelEventArgs())
            txt_Marca.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same modal round trip as the brand link: save the error text, open frm_Materiais_Modelo,
    ''' then restore the icon or validate again and refocus.
    ''' </summary>
    Private Sub lkb_Modelo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Modelo.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Modelo.Text) Then Codigo_Pesquisado = CLng(txt_Modelo.Text)
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Modelo))
        CentraMDIFilho_Modal(frm_Materiais_Modelo)
        If txt_Modelo.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, txt_Provider, ErrorIconAlignment.MiddleLeft)
        ElseIf IsNumeric(txt_Modelo.Text) Then
            Call txt_Modelo_Validating(Me, New CancelEventArgs())
            txt_Modelo.Focus()
        End If
    End Sub

#End Region

#Region "Agenda, Impressões, Matéria-Prima e Rastreamento"

    Private Sub btn_Nova_Anotacao_Agenda_Click(sender As Object, e As EventArgs) Handles btn_Nova_Anotacao_Agenda.Click
        ' frm_Agenda_Compromissos_Itens fills the entry from this order (client, notes) and links
        ' it through CD_ORDEM_SERVICO when frm_Nome is this form's name.
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        frm_Nome = Me.Name
        Call Centra_Detalhamento(frm_Agenda_Compromissos_Itens, 8)
    End Sub
    ''' <summary>
    ''' A frm_Agenda_Compromissos that is not yet disposed is disposed first. The next reference
    ''' then builds a fresh default instance, which loads with frm_Nome already set to this form.
    ''' </summary>
    Private Sub btn_Abrir_Agenda_Compromissos_Click(sender As Object, e As EventArgs) Handles btn_Abrir_Agenda_Compromissos.Click
        frm_Nome = Me.Name
        If frm_Agenda_Compromissos.IsDisposed = False Then frm_Agenda_Compromissos.Dispose()
        Call CentraMDIFilho(frm_Principal, frm_Agenda_Compromissos, 8)
    End Sub

    ''' <summary>
    ''' Each print button passes its own fixed number to Relatorio, which chooses the print from it.
    ''' </summary>
    Private Sub btn_ImprimirOrdemDeServico_Mod2_Click(sender As Object, e As EventArgs) Handles btn_ImprimirOrdemDeServico_Mod2.Click
        Call Relatorio(2)
    End Sub
    Private Sub btn_ImprimirOrdemDeServico_Mod3_Click(sender As Object, e As EventArgs) Handles btn_ImprimirOrdemDeServico_Mod3.Click
        Call Relatorio(3)
    End Sub
    Private Sub btn_Imprimir_Romaneio_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Romaneio.Click
        Call Relatorio(4)
    End Sub

    ''' <summary>
    ''' Opens the raw-material details of the order and reloads the order once that screen returns.
    ''' </summary>
    Private Sub btn_Detalhamento_Materia_Prima_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Materia_Prima.Click
        Try
            ' As for the products: an unsaved order is saved first, and the screen opens only with
            ' a numeric code; it reads the order from frm_Chamou.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                ' If Gravar left no numeric code, for example when the save stopped, the details
                ' screen is not opened.
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            End If
            frm_Chamou = Me.Name
            Call Centra_Detalhamento(frm_Ordem_Servico_Materia_Prima, 1)
            ' Once the details screen returns, the order is reloaded by code, so changes made
            ' there show on this form.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one line per invoice found for this order and shows them in a single message box.
    ''' </summary>
    Private Sub btn_Rastreamento_Click(sender As Object, e As EventArgs) Handles btn_Rastreamento.Click
        Try
            ' Lists the invoices made from this order, as the quote's trace does for quotes.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Nota Faturamento."
            System.Windows.Forms.Application.DoEvents()

            Dim Lancamentos As String = ""
            ' The order code is the query's only parameter. Two matching rows give two lines such
            ' as "Nota Fiscal de Venda Nr.: 123" followed by a tab and "Lançamento Nr.: 45".
            Dim Tb As ADODB.Recordset = Executar_Consulta("SELECT CD_LANCAMENTO, NR_DOCUMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_ORDEM_SERVICO = ?", CLng(lbl_Cod.Text))
            Do While Not Tb.EOF
                Lancamentos &= "Nota Fiscal de Venda Nr.: " & Tb.Fields("NR_DOCUMENTO").Value & vbTab & "  Lançamento Nr.: " & Tb.Fields("CD_LANCAMENTO").Value & vbCrLf
                Tb.MoveNext()
            Loop
            ' The recordset is closed after the loop has read every row, before any message is
            ' shown.
            Tb.Close()

            ' The status bar is reset before either message, so it no longer shows the waiting
            ' text while the box is open.
            frm_Principal.st_Status.Text = "Pronto."
            ' An empty text means the query returned no rows, which gets its own warning instead
            ' of an empty list.
            If Trim(Lancamentos) <> "" Then
                MsgBox("Detalhes do Rastreamento." & vbCrLf & vbCrLf & vbCrLf & Lancamentos, vbInformation, My.Application.Info.Title)
            Else
                MsgBox("NENHUM REGISTRO LOCALIZADO!", vbExclamation, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Opens the search of entry-invoice items linked to this order. It needs a saved order code
    ''' and passes an empty register name to Centra_Pesquisa.
    ''' </summary>
    Private Sub btn_Itens_NF_Entrada_Vinculados_Click(sender As Object, e As EventArgs) Handles btn_Itens_NF_Entrada_Vinculados.Click
        Try
            ' The entry-invoice items linked to this order; the search reads the order from frm_Nome.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqOrdem_Servico_NF_Entrada_Item, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
