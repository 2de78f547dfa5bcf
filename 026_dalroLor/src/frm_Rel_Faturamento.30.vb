' Checks the filter codes typed into this form. Each code box gets a focus hint, filtering of
' typed keys and, for lookup boxes, a Validating check against its table. A Validating handler
' looks up the description for a numeric code over ConexaoBd.CnBanco. It shows the description in
' the paired label, or cancels validation when no row matches so focus stays in the box. The
' search key in a box's KeyDown and its button both run the same Click handler, which writes the
' outside variable frm_Nome and then calls Centra_Pesquisa. The status bar text and ErrorProvider
' written here belong to frm_Principal and are shared with it.
Imports System.Data.OleDb
Imports ADODB
Imports dalroLor.Variaveis
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when focus leaves the item type box. Text equal to Variaveis.txt_DescCampo is accepted
    ''' without any check. Non-numeric text clears the label and any error icon; this includes an
    ''' empty box, since IsNumeric("") is False. A numeric code is looked up: a code with no row
    ''' sets the message and e.Cancel, and a code that is found copies DS_TIPOITEM into
    ''' lbl_Tipo_Item.
    ''' </summary>
    Private Sub txt_Tipo_Item_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Item.Validating
        Dim Rst_Pesq As New Recordset
        Try
            If txt_Tipo_Item.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(Me.txt_Tipo_Item.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Item."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' holds the UI thread.
                Call Application.DoEvents()

                Dim SQL As String

                With Rst_Pesq
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount hold the real row count. A server
                    ' cursor can report -1, which the zero test below would take as a match.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Unlike the other lookups in this form, the code is wrapped in quotes, so
                    ' CD_TIPOITEM is compared as a text literal. For a box holding 7, the clause
                    ' ends in CD_TIPOITEM = '7'.
                    SQL = "SELECT DS_TIPOITEM FROM DBO.TBL_MATERIAIS_TIPO_ITEM " & _
                          "WHERE CD_TIPOITEM = '" & Me.txt_Tipo_Item.Text & "'"
                    ' The method and form names go along with the recordset and SQL. The lines
                    ' after this call read Rst_Pesq as the opened result.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesq, SQL)
                    SQL = String.Empty

                    ' Only the first row's description is shown; several matching rows still count
                    ' as a match.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Item, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the box until a code that exists is typed, or
                        ' the text is changed to something non-numeric.
                        e.Cancel = True
                    Else
                        Me.lbl_Tipo_Item.Text = .Fields("DS_TIPOITEM").Value
                        ' An empty message removes an icon left by an earlier failed attempt on
                        ' the same box.
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Item, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rst_Pesq = Nothing
                End With

            Else
                Me.lbl_Tipo_Item.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Item, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' An exception cancels validation, so focus stays in the box until the code can be
            ' checked.
            Fechar_Recordset(Rst_Pesq)
            ' The reported text is the exception message, then a line break and the handler's name
            ' read through reflection.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True
        End Try
    End Sub

    Private Sub btn_Tipo_Item_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tipo_Item.Click
        Try
            ' frm_Nome is not declared in this class; it is written just before Centra_Pesquisa,
            ' so code running during that call sees this form's value. Here it gets only the first
            ' 19 characters of the form name, with no suffix added, unlike the other lookup
            ' buttons.
            frm_Nome = Mid(Me.Name, 1, 19)

            ' This lookup opens its own search form, frm_PesqMateriais_Tipo_Item, while the other
            ' buttons here open frm_PesqPadrao.
            Call Centra_Pesquisa(frm_PesqMateriais_Tipo_Item, "frm_Materiais_Tipo", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrOrdemCarregamento_GotFocus(sender As Object, e As EventArgs) Handles txt_NrOrdemCarregamento.GotFocus
        ' Each box pairs Procedures.ComFocus on GotFocus with Procedures.SemFocus on LostFocus.
        ' The text is the hint for this field, and the trailing number is passed on as it stands.
        Call Procedures.ComFocus(Me, Me.txt_NrOrdemCarregamento, "Númeração da Ordem de Carregamento.", 1)
    End Sub

    Private Sub txt_NrOrdemCarregamento_LostFocus(sender As Object, e As EventArgs) Handles txt_NrOrdemCarregamento.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_NrOrdemCarregamento, 1)
    End Sub

    Private Sub txt_NrOrdemCarregamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrOrdemCarregamento.KeyPress
        ' Each typed character is replaced by whatever Funcoes.Letras returns for it. The CFOP box
        ' uses the same call with False.
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_CFOP_GotFocus(sender As Object, e As EventArgs) Handles txt_CFOP.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_CFOP, "Código da CFOP.", 1)
    End Sub

    Private Sub txt_CFOP_LostFocus(sender As Object, e As EventArgs) Handles txt_CFOP.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_CFOP, 1)
    End Sub

    Private Sub txt_CFOP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CFOP.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Tipo_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Tipo, "Código do Tipo de Produto.", 0)
    End Sub

    Private Sub txt_Tipo_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Tipo, 1)
    End Sub

    Private Sub txt_Tipo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo.KeyDown
        Try
            ' Pressing the key held in Variaveis.Cd_Campo_Pesq opens the same search as the
            ' button. The KeyEventArgs is handed on as plain EventArgs.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Tipo_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo.KeyPress
        ' The character is turned into its code, passed through Funcoes.Numeros and turned back.
        ' The returned code decides which character reaches the box.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the same steps as the item type lookup, but the code is joined in without quotes, so
    ''' CD_TIPO is compared as a number. The IsNumeric test above is what keeps non-numeric text out
    ''' of this statement.
    ''' </summary>
    Private Sub txt_Tipo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo.Validating
        Dim Rst_Pesq As New Recordset
        Try
            If txt_Tipo.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(Me.txt_Tipo.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo."
                Call Application.DoEvents()

                Dim SQL As String

                With Rst_Pesq
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' For a box holding 12, the statement ends in WHERE CD_TIPO = 12.
                    SQL = "SELECT DS_TIPO " & _
                        "FROM DBO.TBL_MATERIAIS_TIPOS " & _
                        "WHERE CD_TIPO = " & Me.txt_Tipo.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesq, SQL)
                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Tipo.Text = .Fields("DS_TIPO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    ' On success the recordset is closed and released here. If anything above
                    ' throws, the Catch closes it through Fechar_Recordset instead.
                    Rst_Pesq = Nothing
                End With

            Else
                lbl_Tipo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            ' Closes the recordset left open when the query or the field read throws, before the
            ' error is reported and validation cancelled.
            Fechar_Recordset(Rst_Pesq)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True

        End Try
    End Sub

    ''' <summary>
    ''' If the form's Name is frm_Rel_Faturamento, which is exactly 19 characters, Mid keeps the
    ''' whole name and frm_Nome becomes frm_Rel_Faturamento_Materiais_Tipos. A longer name would be
    ''' cut to 19 characters before the suffix is added.
    ''' </summary>
    Private Sub btn_Tipo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tipo.Click
        Try

            'DEFINE NOME DO FORMULÁRIO
            frm_Nome = Mid(Me.Name, 1, 19) & "_Materiais_Tipos"

            'CHAMA PESQUISA
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Tipos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Status_Situacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Status_Situacao.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Status_Situacao, "Código da Situação.", 1)
    End Sub

    Private Sub txt_Status_Situacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Status_Situacao.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Status_Situacao, 1)
    End Sub

    Private Sub txt_Status_Situacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Status_Situacao.KeyPress
        ' Same digit filter as the type box: the value from Funcoes.Numeros replaces the typed
        ' character.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Status_Situacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Status_Situacao.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                ' The search key is handled through btn_Status_Situacao_Click, so keyboard and
                ' mouse set frm_Nome in the same way.
                Call btn_Status_Situacao_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Looks up the situation code in TBL_STATUS_ORDEM_SERVICO. The early exit, the non-numeric
    ''' clearing and the cancel on no match follow the other Validating handlers here.
    ''' </summary>
    Private Sub txt_Status_Situacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Status_Situacao.Validating
        Dim Rst_Pesq As New Recordset
        Try
            If Me.txt_Status_Situacao.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(Me.txt_Status_Situacao.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                Call Application.DoEvents()

                Dim SQL As String

                With Rst_Pesq
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' For a box holding 3, the statement ends in WHERE CD_STATUS = 3; the
                    ' description is read from DS_STATUS.
                    SQL = "SELECT DS_STATUS FROM DBO.TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = " & Me.txt_Status_Situacao.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesq, SQL)
                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Status_Situacao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Status_Situacao.Text = .Fields("DS_STATUS").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Status_Situacao, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rst_Pesq = Nothing
                End With

            Else
                Me.lbl_Status_Situacao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Status_Situacao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Fechar_Recordset(Rst_Pesq)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' Validation is cancelled on any exception as well, so a failed lookup never lets the
            ' value through as if it were valid.
            e.Cancel = True

        End Try
    End Sub

    Private Sub btn_Status_Situacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Status_Situacao.Click
        Try
            ' With the 19-character form name this gives frm_Rel_Faturamento_Status_Situacao_OS.
            ' The search key passed next is a separate string, frm_Status_Situacao.
            frm_Nome = Mid(Me.Name, 1, 19) & "_Status_Situacao_OS"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Status_Situacao", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Tipo_Embalagem_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Embalagem.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Tipo_Embalagem, "Código do Tipo de Embalagem.", 0)
    End Sub

    ''' <summary>
    ''' Same search-key routing as the other lookup boxes, here into btn_Tipo_Embalagem_Click.
    ''' </summary>
    Private Sub txt_Tipo_Embalagem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Embalagem.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Tipo_Embalagem_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Embalagem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo_Embalagem.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_Embalagem_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Embalagem.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Tipo_Embalagem, 1)
    End Sub

    ''' <summary>
    ''' Reads the packaging type description from SEL_TIPO_EMBALAGEM, using the same flow as the
    ''' other lookups.
    ''' </summary>
    Private Sub txt_Tipo_Embalagem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Embalagem.Validating
        Dim Rst_Pesq As New Recordset
        Try
            If Me.txt_Tipo_Embalagem.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(Me.txt_Tipo_Embalagem.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Embalagem."
                Call Application.DoEvents()

                Dim SQL As String

                With Rst_Pesq
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' For a box holding 5, the statement ends in WHERE CD_TIPO_EMBALAGEM = 5.
                    SQL = "SELECT DS_TIPO_EMBALAGEM FROM DBO.SEL_TIPO_EMBALAGEM WHERE CD_TIPO_EMBALAGEM = " & Me.txt_Tipo_Embalagem.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesq, SQL)
                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Embalagem, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' The no-match message differs in wording only; the cancel has the same
                        ' effect as in the other handlers.
                        e.Cancel = True
                    Else
                        Me.lbl_Tipo_Embalagem.Text = .Fields("DS_TIPO_EMBALAGEM").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Embalagem, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rst_Pesq = Nothing
                End With

            Else
                lbl_Tipo_Embalagem.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Embalagem, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Fechar_Recordset(Rst_Pesq)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True

        End Try
    End Sub

    Private Sub btn_Tipo_Embalagem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tipo_Embalagem.Click

        Try
            ' Gives frm_Rel_Faturamento_Tipo_Embalagem when the form name is frm_Rel_Faturamento.
            frm_Nome = Mid(Me.Name, 1, 19) & "_Tipo_Embalagem"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Embalagem", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Tipo_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Entidade.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Tipo_Entidade, "Código do Entidade.", 1)
    End Sub

    Private Sub txt_Tipo_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Entidade.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Tipo_Entidade, 1)
    End Sub

    ''' <summary>
    ''' The search key routes to btn_Tipo_Entidade_Click, as the button does.
    ''' </summary>
    Private Sub txt_Tipo_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Entidade.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Tipo_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the entity type code against TBL_ENTIDADES_TIPO and copies DS_TIPO into
    ''' lbl_Tipo_Entidade when a row is found.
    ''' </summary>
    Private Sub txt_Tipo_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Entidade.Validating
        Dim Rst_Pesq As New Recordset
        Try
            If Me.txt_Tipo_Entidade.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(Me.txt_Tipo_Entidade.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Entidade."
                Call Application.DoEvents()

                Dim SQL As String

                With Rst_Pesq
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' For a box holding 2, the statement ends in WHERE CD_TIPO = 2.
                    SQL = "SELECT DS_TIPO FROM DBO.TBL_ENTIDADES_TIPO WHERE CD_TIPO = " & Me.txt_Tipo_Entidade.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesq, SQL)
                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Entidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Tipo_Entidade.Text = .Fields("DS_TIPO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rst_Pesq = Nothing
                End With

            Else
                Me.lbl_Tipo_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Fechar_Recordset(Rst_Pesq)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True

        End Try
    End Sub

    Private Sub btn_Tipo_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tipo_Entidade.Click
        Try
            ' The frm_Nome suffix _Tipo_Entidade and the search key frm_Entidades_Tipos are
            ' separate arguments; changing one does not change the other.
            frm_Nome = Mid(Me.Name, 1, 19) & "_Tipo_Entidade"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Tipos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Frete_GotFocus(sender As Object, e As EventArgs) Handles txt_Frete.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Frete, "Código do Frete.", 1)
    End Sub

    Private Sub txt_Frete_LostFocus(sender As Object, e As EventArgs) Handles txt_Frete.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Frete, 1)
    End Sub

    Private Sub txt_Frete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Frete.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Frete_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Frete.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Frete_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the freight code against TBL_FRETES. Placeholder text is skipped, non-numeric text
    ''' clears the label, and a missing code cancels validation.
    ''' </summary>
    Private Sub txt_Frete_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Frete.Validating
        Dim Rst_Pesq As New Recordset
        Try
            If Me.txt_Frete.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(Me.txt_Frete.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."
                Call Application.DoEvents()

                Dim SQL As String

                With Rst_Pesq
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' For a box holding 1, the statement ends in WHERE CD_FRETE = 1; the
                    ' description comes from DS_FRETE.
                    SQL = "SELECT DS_FRETE FROM DBO.TBL_FRETES WHERE CD_FRETE = " & Me.txt_Frete.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesq, SQL)
                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Frete.Text = .Fields("DS_FRETE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Frete, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rst_Pesq = Nothing
                End With

            Else
                Me.lbl_Frete.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Frete, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Fechar_Recordset(Rst_Pesq)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True
        End Try
    End Sub

    Private Sub btn_Frete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Frete.Click
        Try
            ' Gives frm_Rel_Faturamento_Frete when the form name is exactly frm_Rel_Faturamento.
            frm_Nome = Mid(Me.Name, 1, 19) & "_Frete"

            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_NrDocumento_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento.GotFocus
        ' The document number box gets the shared focus hint and the digit filter below.
        Call Procedures.ComFocus(Me, Me.txt_NrDocumento, "Número do Documento.", 1)
    End Sub

    Private Sub txt_NrDocumento_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_NrDocumento, 1)
    End Sub

    Private Sub txt_NrDocumento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDocumento.KeyPress
        ' The character returned by Funcoes.Numeros replaces the typed one, as in the other
        ' numeric boxes.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Classificacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.GotFocus
        ' The classification box is wired to the same focus helpers as the other boxes.
        Call Procedures.ComFocus(Me, Me.txt_Classificacao, "Código da Classificação.", 1)
    End Sub

    Private Sub txt_Classificacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Classificacao, 1)
    End Sub
End Class
