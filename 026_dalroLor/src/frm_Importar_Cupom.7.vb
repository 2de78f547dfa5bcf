' Handles the filter fields of the cupom import form. Branch and entity codes are looked up in the
' database when they are validated. Dates and values are checked as ranges, and each start field
' is copied into its end field. Get_Dados_Padrao_Documento runs in Shown and sets the shared flags
' X_Busca_Carteira_Entidade and X_Busca_Forma_Pagamento_Entidade from the document type.
' Get_Dados_Padrao_Cliente, reached from entity validation or the entity search, fills carteira
' and forma de pagamento only for the flags that are True. The search and exit buttons do no work
' themselves; they send the keys held in Cd_Pesquisar and Cd_Sair.
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Importar_Cupom
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the typed branch code within Codigo_Empresa. A match puts DS_FILIAL in lbl_Filial.
    ''' No match flags the box and cancels, so focus stays. Non-numeric text, including an empty
    ''' box, blanks the label with no error and lets focus leave.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            ' Text equal to Variaveis.txt_DescCampo skips every check, leaving the label and the
            ' error icon as they were.
            If txt_Filial.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Filial.Text) Then
                Dim rs As New ADODB.Recordset
                Dim Sql As String

                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount give the real row count; ADO server
                    ' cursors can report -1, which the = 0 test below would not treat as empty.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' CLng turns the text into a Long before concatenation, so only a number
                    ' reaches the SQL. Decimal text passes IsNumeric and is rounded, so 12.6
                    ' becomes 13. Text too large for a Long throws, and the Catch reports it
                    ' without cancelling.
                    Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & CLng(txt_Filial.Text) & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus here until the code matches or the text is no
                        ' longer numeric.
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    ' Close releases the rows; setting rs to Nothing only drops this local
                    ' reference.
                    rs = Nothing
                End With
            Else
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The form name is stored in Variaveis.frm_Nome before Centra_Pesquisa opens frm_PesqFilial,
    ''' so it is already set while that search form runs.
    ''' </summary>
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs)
        Try
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade.GotFocus
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Each typed key code goes through NumerosP, and the code it returns replaces the typed
        ' character.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' The key in Cd_Campo_Pesq opens the same entity search as the button. Sender and the
            ' key arguments are passed on unchanged.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the branch check, run against SEL_CLIENTES. Of the selected columns only
    ''' DS_ENTIDADE is read here; the client defaults come from a second query.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If txt_Entidade.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Entidade.Text) Then
                Dim rs As New ADODB.Recordset
                Dim Sql As String

                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE = " & CLng(txt_Entidade.Text)
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                        ' Runs while rs is still open and uses its own recordset. Its own Try
                        ' handles its errors, so a failure there never cancels this validation.
                        Get_Dados_Padrao_Cliente()
                    End If
                    .Close()
                    rs = Nothing
                End With
            Else
                lbl_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The form name is stored in Variaveis.frm_Nome before Centra_Pesquisa opens
    ''' frm_PesqEntidades.
    ''' </summary>
    Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            ' Runs after Centra_Pesquisa returns and reads whatever code is then in txt_Entidade.
            ' Non-numeric text makes it return with nothing changed.
            Get_Dados_Padrao_Cliente()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the client's default carteira and forma de pagamento. Each part runs only when its
    ''' flag is True; a False flag leaves that part untouched, so the values from the document type
    ''' remain. With no client row nothing changes.
    ''' </summary>
    Private Sub Get_Dados_Padrao_Cliente()
        Try
            If IsNumeric(txt_Entidade.Text) = False Then
                Exit Sub
            End If

            ' DoEvents lets the status message paint before the query blocks. It also processes
            ' any other pending window messages at that moment.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            Application.DoEvents()

            Dim rs As New ADODB.Recordset
            Dim Sql As String

            With rs
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Sql = "SELECT CD_FRETE, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, DS_OBS, CD_TRANSPORTADOR" & _
                      " FROM DBO.SEL_CLIENTES" & _
                      " WHERE CD_ENTIDADE  = " & CLng(txt_Entidade.Text)

                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    If X_Busca_Carteira_Entidade = True Then
                        ' A numeric code fills the box and clears its error icon, for example
                        ' CD_CARTEIRA 5 gives "5". A null or non-numeric code only empties the
                        ' box. The description is read separately, so the label can show text even
                        ' when the code box was emptied.
                        If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                            txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                        Else
                            txt_Carteira.Text = ""
                        End If

                        If IsDBNull(.Fields("DS_CARTEIRA").Value) = False Then
                            lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                        Else
                            lbl_Carteira.Text = ""
                        End If
                    End If

                    If X_Busca_Forma_Pagamento_Entidade = True Then
                        ' Same rule as carteira: a numeric code fills the box and clears its icon,
                        ' anything else only empties the box, and the label follows
                        ' DS_FORMA_PAGAMENTO on its own.
                        If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then
                            txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                        Else
                            txt_FrPagto.Text = ""
                        End If

                        If IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) = False Then
                            lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                        Else
                            lbl_FrPagto.Text = ""
                        End If
                    End If

                End If
                .Close()
                rs = Nothing
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the document type from another form, frm_Outras_Notas.txt_TipoDoc. If that text cannot
    ''' pass CLng, the exception comes before anything is cleared, so the flags and boxes keep their
    ''' old values.
    ''' </summary>
    Private Sub Get_Dados_Padrao_Documento()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            Application.DoEvents()

            Dim rs As New ADODB.Recordset
            Dim Sql As String

            With rs
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Sql = "SELECT X_BUSCAR_FORMA_PAGAMENTO_ENTIDADE, X_BUSCAR_CARTEIRA_ENTIDADE," & _
                      " CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_CARTEIRA, DS_FORMA_PAGAMENTO " & _
                      " FROM DBO.SEL_TIPO_DOCUMENTOS WHERE (CD_TIPODOCUMENTO = " & CLng(frm_Outras_Notas.txt_TipoDoc.Text) & ")"

                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, Sql)
                Sql = String.Empty

                ' Both code boxes are emptied before the row is checked, so with no row they end
                ' empty. The labels are not touched here, so with no row they keep their old text.
                txt_Carteira.Text = ""
                txt_FrPagto.Text = ""

                If .RecordCount > 0 Then
                    ' These two flags decide which source owns each field. True leaves the field
                    ' to Get_Dados_Padrao_Cliente; False fills it here from the document type.
                    X_Busca_Carteira_Entidade = .Fields("X_BUSCAR_CARTEIRA_ENTIDADE").Value
                    X_Busca_Forma_Pagamento_Entidade = .Fields("X_BUSCAR_FORMA_PAGAMENTO_ENTIDADE").Value

                    If X_Busca_Carteira_Entidade = False Then
                        'Cod Carteira
                        If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                            txt_Carteira.Text = .Fields("CD_CARTEIRA").Value

                            If IsDBNull(.Fields("DS_CARTEIRA").Value) = False Then
                                lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                            Else
                                lbl_Carteira.Text = ""
                            End If

                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    End If

                    If X_Busca_Forma_Pagamento_Entidade = False Then
                        'Cod Forma de Pagamento
                        If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then
                            txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value

                            If IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) = False Then
                                lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                            Else
                                lbl_FrPagto.Text = ""
                            End If

                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    End If
                End If
                .Close()
                rs = Nothing
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.GotFocus
        Call ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.LostFocus
        Call SemFocus(Me, txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Blank start text empties the end date. If Format_Data returns False, the start date cancels
    ''' and keeps focus. A valid start is copied into the end, so the range defaults to a single
    ''' day. Both icons are then cleared, including any message left by an earlier end-date check.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            If Trim(txt_DtInicial.Text) <> "" Then
                If Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If

                txt_DtFinal.Text = txt_DtInicial.Text
            Else
                txt_DtFinal.Text = ""
            End If

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus
        Call ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus
        Call SemFocus(Me, txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtFinal_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            If Trim(txt_DtFinal.Text) <> "" Then
                If Format_Data(txt_DtFinal, txt_DtFinal.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' The comparison runs only when the start box holds a date. An end one day before
                ' the start shows the icon but does not set e.Cancel, so focus can still leave.
                If IsDate(txt_DtInicial.Text) AndAlso CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' For a blank end box IsDate is False, so it takes the start date, which leaves it
                ' blank when the start is blank too.
                If IsDate(txt_DtFinal.Text) = False Then
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_VlInicial.GotFocus
        Call ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", 0)
    End Sub

    Private Sub txt_VlInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_VlInicial.LostFocus
        Call SemFocus(Me, txt_VlInicial, 1)
    End Sub

    Private Sub txt_VlInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlInicial.KeyPress
        ' NumerosD also gets the text of Me.ActiveControl, which is this box while the user types
        ' in it.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlInicial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlInicial.Validating
        Try
            ' The start value is copied into the end before Formata_Campos runs, so the value
            ' range starts as a single value.
            txt_VlFinal.Text = txt_VlInicial.Text
            Formata_Campos()

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFinal.GotFocus
        Call ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", 0)
    End Sub

    Private Sub txt_VlFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFinal.LostFocus
        Call SemFocus(Me, txt_VlFinal, 1)
    End Sub

    Private Sub txt_VlFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFinal_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlFinal.Validating
        Try
            Formata_Campos()
            ' If either box holds text that CDbl cannot convert, the exception goes to Trata_Erros
            ' and neither icon changes. An end value below the start shows the icon without
            ' cancelling.
            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Inicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Inicial, "Número do Documento Inicial.", 0)
    End Sub

    Private Sub txt_NrDocumento_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Inicial, 1)
    End Sub

    Private Sub txt_NrDocumento_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Final, "Número do Documento Final.", 0)
    End Sub

    Private Sub txt_NrDocumento_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Final, 1)
    End Sub

    ''' <summary>
    ''' Get_Dados_Padrao_Documento runs before any entity lookup can happen, so the flags are set by
    ''' the time Get_Dados_Padrao_Cliente reads them.
    ''' </summary>
    Private Sub frm_Importar_Cupom_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Call Carrega_Configuracoes_Formulario(Me)
            Call Get_Dados_Padrao_Documento()
            Call Formata_Campos()
            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The key description from Busca_Descricao_Tecla is wrapped in braces for SendKeys, so
            ' a description "F5" becomes "{F5}". The keystroke goes to the active window.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Same pattern with Cd_Sair: the button only sends that key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try
            ' Type_Cast gets the whole form, and Formata_Campos then runs on the result.
            ' Get_Dados_Padrao_Documento is not run again, so the flags keep their values.
            Type_Cast(Me)
            Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Inicial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating
        Try
            ' Each validation of the start number overwrites the end number, including one typed
            ' earlier, and clears both icons.
            txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Final, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
