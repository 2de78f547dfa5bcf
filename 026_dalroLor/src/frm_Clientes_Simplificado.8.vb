' Validates and fills the fields of a simplified customer form as the user moves between them, and
' connects its buttons to reports, search dialogs and outside lookups. The vendor, classification
' and search-code fields each run a query on the shared ADODB connection CnBanco during
' Validating. A match puts its description in the matching label; a miss marks the field through
' Provider_Erro and cancels the focus change. A found customer code is stored in the shared
' Codigo_Pesquisado before Localizar runs, both from the code field and after the CNPJ lookup
' dialog. Exceptions in handlers go to Trata_Erros with the method name and do not propagate.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports nMivorio.Utils
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Cadastros
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.IntegracaoApiPE.Cadastro
Imports Mivorio.Empresarial.IntegracaoTalroLix.Clientes
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.ViaCep.Interfaces
Imports Mivorio.ViaCep.Models

Partial Public Class frm_Clientes_Simplificado
    Inherits System.Windows.Forms.Form

#Region "Propriedades Campos"
    ''' <summary>
    ''' Setting e.Cancel keeps focus in the field, so a phone number with too few digits cannot be
    ''' left until it is corrected or cleared.
    ''' </summary>
    Private Sub txt_Celular_Validating(sender As Object, e As CancelEventArgs) Handles txt_Celular.Validating
        Try
            ' When the text equals Variaveis.txt_DescCampo, validation is skipped and any error
            ' marker on the field stays as it was.
            If txt_Celular.Text = Variaveis.txt_DescCampo Then Exit Sub
            If Len(txt_Celular.Text) > 0 Then
                ' Dashes are removed before the length checks. An already formatted value such as
                ' "91234-5678" becomes nine digits and is formatted the same way again, so
                ' validating twice gives the same result.
                txt_Celular.Text = Replace(txt_Celular.Text, "-", "")
                ' For example, "1234-567" becomes "1234567", which has 7 characters, so the error
                ' is shown and focus stays.
                If Len(txt_Celular.Text) < 8 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Celular, "Nr. de Telefone Celular Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                    Exit Sub
                Else
                    ' Nine characters get the dash after the fifth, so "912345678" becomes
                    ' "91234-5678".
                    If Len(txt_Celular.Text) = 9 Then
                        txt_Celular.Text = Mid(txt_Celular.Text, 1, 5) & "-" & Mid(txt_Celular.Text, 6, 8)
                    Else
                        ' Any other length of at least 8 puts the dash after the fourth character,
                        ' so "12345678" becomes "1234-5678". Mid keeps the rest of the characters
                        ' after the dash.
                        txt_Celular.Text = Mid(txt_Celular.Text, 1, 4) & "-" & Mid(txt_Celular.Text, 5)
                    End If
                End If
            Else
                ' An empty field is accepted: the marker is cleared with an empty message and
                ' focus may leave.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Celular, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Celular, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            ' Catching here means a failure neither crashes the form nor changes e.Cancel from
            ' what it was before the failing step.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Endereco_Validating(sender As Object, e As CancelEventArgs) Handles txt_Endereco.Validating
        Try
            ' Trim makes a field of only spaces count as blank. Unlike the phone check, no
            ' e.Cancel is set, so focus can leave while the error marker stays visible.
            If Trim(txt_Endereco.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco, "O Endereço não pode ficar em branco.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.GotFocus
        Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 1)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            ' Pressing the key stored in Variaveis.Cd_Campo_Pesq opens the vendor search directly.
            ' btn_Vendedor_Click has no Handles clause, so this is the way it is reached here.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call btn_Vendedor_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        ' Each typed character is passed as a code point through Numeros and turned back into a
        ' character. Whatever Numeros returns is what the box receives.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Only numeric text is looked up. Anything else, including an empty field, clears the vendor
    ''' label and the marker without blocking focus.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            If txt_Vendedor.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Vendedor.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is set before the recordset is opened so that
                    ' RecordCount gives the real row count. A server-side forward-only cursor can
                    ' report -1, which would make the zero test below unreliable.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim strSql As String
                    ' The vendor must have X_VENDEDOR = 1 and either no branch list or a
                    ' semicolon-separated DS_FILIAIS_ACESSO containing Codigo_Filial. With
                    ' Codigo_Filial 3, the values "3", "1;3;5", "3;5" and "1;3" all match.
                    ' Funcoes.Get_Filtro_Entidade_Filial(Me) appends a further condition. CLng
                    ' rounds a decimal entry, so "12.7" searches code 13.
                    strSql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES" &
                         " WHERE CD_ENTIDADE = " & CLng(txt_Vendedor.Text) & " AND X_VENDEDOR = 1 AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Codigo_Filial &
                         "' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')" & Funcoes.Get_Filtro_Entidade_Filial(Me)
                    Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, strSql)
                    strSql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only DS_ENTIDADE is shown. The code typed in txt_Vendedor is kept as
                        ' entered.
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                ' The recordset is closed before its reference is dropped, so the connection is
                ' not held by this lookup after the handler ends.
                Rst = Nothing
                frm_Principal.st_Status.Text = "Pronto."
            Else
                lbl_Vendedor.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The shared frm_Nome is set to the form name plus "_Vendedor" before Centra_Pesquisa opens
    ''' the entity search, so that value is in place while the search form is open.
    ''' </summary>
    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs)
        Try
            frm_Nome = Me.Name & "_Vendedor"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Numero_Validating(sender As Object, e As CancelEventArgs) Handles txt_Numero.Validating
        Try
            If Trim(txt_Numero.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Numero, "O Número não pode ficar em branco.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                ' Formata_Campos runs only when the number is not blank, after the blank check has
                ' passed.
                Call Formata_Campos()
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Numero, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Importar_Doc_Click(sender As Object, e As System.EventArgs) Handles btn_Importar_Doc.Click
        ' This does nothing unless lbl_Cod shows a numeric value. The same guard protects the
        ' history and comments buttons.
        If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
        frm_Chamou = Me.Name
        Call Centra_Pesquisa_Sem_Maximizar(frm_Importar_Arquivos)
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.")
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo)
    End Sub

    ''' <summary>
    ''' The code typed here is only a search key. A match loads the record; a miss resets the form
    ''' and leaves the field empty instead of keeping an unknown code.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Codigo.Text) = True Then
                Dim Rst As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' A match must be flagged as a customer or as a rural producer. When the user
                    ' is tied to a vendor (Codigo_Usuario_Vendedor > 0), the condition from
                    ' Funcoes.Verifica_Vendedores_Entidade is appended. For a user with code 0, no
                    ' vendor restriction applies.
                    Dim condicao As String = "(CD_ENTIDADE = " & CLng(txt_Codigo.Text) & ") AND (X_CLIENTE = 1 OR X_PRODUTOR_RURAL = 1)"
                    If Variaveis.Codigo_Usuario_Vendedor > 0 Then
                        condicao += Funcoes.Verifica_Vendedores_Entidade()
                    End If
                    Dim strSql As String = "SELECT CD_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE " & condicao
                    Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, strSql)
                    strSql = String.Empty
                    If .RecordCount > 0 Then
                        ' The found code goes into the shared Codigo_Pesquisado before Localizar
                        ' is called, the same hand-off used after the CNPJ lookup.
                        Codigo_Pesquisado = .Fields("CD_ENTIDADE").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        ' Focus is only requested when the box is enabled. e.Cancel is not set on
                        ' this path, so the user is not held in an empty field.
                        If txt_Codigo.Enabled = True Then
                            txt_Codigo.Focus()
                        End If
                        txt_Codigo.Text = ""
                        ' Novo(0) runs after the field is cleared, following the message box.
                        Call Novo(0)
                    End If
                    .Close()
                End With
                Rst = Nothing
            End If
            ' The status bar is reset whether or not the entry was numeric.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DDD_Celular_GotFocus(sender As Object, e As EventArgs) Handles txt_DDD_Celular.GotFocus
        Call ComFocus(Me, txt_DDD_Celular, "Número do DDD do Celular.")
    End Sub

    Private Sub txt_DDD_Celular_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DDD_Celular.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_DDD_Celular_LostFocus(sender As Object, e As EventArgs) Handles txt_DDD_Celular.LostFocus
        Call SemFocus(Me, txt_DDD_Celular)
    End Sub

#End Region

#Region "Propriedades Botões"

    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes)
    End Sub

    Private Sub btn_CadastroDoCliente_Click(sender As Object, e As EventArgs) Handles btn_CadastroDoCliente.Click
        Call Relatorio()
    End Sub

    Private Sub btn_FichaCadastral_Click(sender As Object, e As EventArgs) Handles btn_FichaCadastral.Click
        ' Exactly 14 characters in txt_NrCNPJ selects Relatorio_PF. Any other length, including an
        ' empty field, selects Relatorio_PJ.
        If Len(txt_NrCNPJ.Text) = 14 Then
            Call Relatorio_PF()
        Else
            Call Relatorio_PJ()
        End If
    End Sub

#End Region

#Region "Propriedades Pesquisa"

    Private Sub txt_Classificacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.GotFocus
        Call ComFocus(Me, txt_Classificacao, "Código da Classificação.", 1)
    End Sub

    Private Sub txt_Classificacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.LostFocus
        Call SemFocus(Me, txt_Classificacao, 1)
    End Sub

    Private Sub txt_Classificacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Classificacao.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call btn_Classificacao_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Classificacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Classificacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Classificacao.Validating
        Try
            ' This follows the same pattern as the vendor lookup, but there is no branch filter:
            ' any classification code present in TBL_ENTIDADES_CLASSIFICACAO is accepted.
            If txt_Classificacao.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Classificacao.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim strSql As String = "SELECT DS_CLASSIFICACAO FROM DBO.TBL_ENTIDADES_CLASSIFICACAO WHERE CD_CLASSIFICACAO = " & CLng(txt_Classificacao.Text)
                    Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, strSql)
                    strSql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Classificacao.Text = .Fields("DS_CLASSIFICACAO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                lbl_Classificacao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Classificacao_Click(sender As Object, e As EventArgs)
        Try
            ' The "_Classificacao" suffix on frm_Nome is set before the generic search form opens
            ' for the classification table.
            frm_Nome = Me.Name & "_Classificacao"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Classificacao")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Propriedades outros"

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.")
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS)
    End Sub

    Private Sub txt_DtAniversario_GotFocus(sender As Object, e As EventArgs) Handles txt_DtAniversario.GotFocus
        Try
            Call ComFocus(Me, txt_DtAniversario, "Data de Aniversário.")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtAniversario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtAniversario.KeyPress
        ' Keys pass through Letras with False as its second argument. Whatever it returns replaces
        ' the typed character.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_DtAniversario_LostFocus(sender As Object, e As EventArgs) Handles txt_DtAniversario.LostFocus
        Try
            Call SemFocus(Me, txt_DtAniversario)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtAniversario_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtAniversario.Validating
        Try
            ' A birthday is optional: an empty field clears the marker and is accepted.
            If Trim(txt_DtAniversario.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtAniversario, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                ' Format_Data receives the control itself along with its text. Only its Boolean
                ' result is used here, and False keeps focus in the field.
                If Not Format_Data(txt_DtAniversario, txt_DtAniversario.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Detalhamento_Comentarios_Click(sender As System.Object, e As System.EventArgs) Handles btn_Detalhamento_Comentarios.Click
        If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
        frm_Nome = Me.Name
        Call Centra_Detalhamento(frm_Clientes_Comentarios)
    End Sub

#End Region

#Region "Receita Federal e SSP_RS"
    Private Sub btn_Importar_Cadastro_Receita_Federal_Click(sender As Object, e As EventArgs) Handles btn_Importar_Cadastro_Receita_Federal.Click
        ' Both import buttons share ChamarFormularioConsultarCnpj and differ only in the
        ' EReceitaGovImportacaoCnpj value passed to the lookup form.
        ChamarFormularioConsultarCnpj(Mivorio.Empresarial.Negocios.Faturamento.Enums.EReceitaGovImportacaoCnpj.ReceitaFederal)
    End Sub

    Private Sub btn_Importar_Cadastro_Sefaz_RS_Click(sender As Object, e As EventArgs) Handles btn_Importar_Cadastro_Sefaz_RS.Click
        ChamarFormularioConsultarCnpj(Mivorio.Empresarial.Negocios.Faturamento.Enums.EReceitaGovImportacaoCnpj.SefazRS)
    End Sub

    Private Sub ChamarFormularioConsultarCnpj(ByVal tipoImportacao As Mivorio.Empresarial.Negocios.Faturamento.Enums.EReceitaGovImportacaoCnpj)
        Try
            ' The CNPJ is read and stripped of special characters before Novo(0) runs, so the
            ' number typed by the user is captured even if Novo changes the field.
            Dim nrCnpj = Trim(txt_NrCNPJ.Text).RemoverCaracteresEspeciais
            ' Clipboard.SetText throws on an empty string, so the copy is skipped when there is no
            ' number.
            If nrCnpj <> "" Then
                Clipboard.SetText(nrCnpj)
            End If
            Call Novo(0)
            frm_Nome = Me.Name
            ' Codigo_Pesquisado is reset to 0 before the dialog opens. A code left from an earlier
            ' search therefore cannot trigger Localizar; only a positive value present after
            ' Centra_Pesquisa returns does.
            Codigo_Pesquisado = 0
            Call Centra_Pesquisa(New frm_Busca_Dados_SRF(nrCnpj, tipoImportacao))
            If Codigo_Pesquisado > 0 Then
                Call Localizar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Complemento_GotFocus(sender As Object, e As EventArgs) Handles txt_Complemento.GotFocus
        Call ComFocus(Me, txt_Complemento, "Complemento do Endereço.")
    End Sub

    Private Sub txt_Complemento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Complemento.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Complemento_LostFocus(sender As Object, e As EventArgs) Handles txt_Complemento.LostFocus
        Call SemFocus(Me, txt_Complemento)
    End Sub
#End Region

    ''' <summary>
    ''' Fills the vendor fields from Codigo_Usuario_Vendedor using the same branch-access conditions
    ''' as the vendor validation, but without the extra Get_Filtro_Entidade_Filial condition. When
    ''' nothing matches, both fields keep their previous contents.
    ''' </summary>
    Private Sub Busca_Vendedor_Padrao()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
            Application.DoEvents()
            Dim Rst As New ADODB.Recordset
            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Dim strSql As String = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES" &
                                     " WHERE CD_ENTIDADE = " & Codigo_Usuario_Vendedor & " AND X_VENDEDOR = 1 AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Codigo_Filial &
                                     "' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')"
                Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, strSql)
                strSql = String.Empty
                If .RecordCount > 0 Then
                    txt_Vendedor.Text = .Fields("CD_ENTIDADE").Value
                    lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                End If
                .Close()
            End With
            Rst = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' This only acts for external-vendor users. For them, editing is enabled only when the vendor
    ''' code on the record is numeric and equals the user's own vendor code. For other users
    ''' btn_Editar is left unchanged.
    ''' </summary>
    Private Sub Verifica_Vendedor_Externo()
        Try
            If X_Usuario_Vendedor_Externo = True Then
                If IsNumeric(txt_Vendedor.Text) = True Then
                    ' The numeric code is compared with the text box string, and Visual Basic
                    ' converts between them. So "15" equals 15, but a non-matching code or empty
                    ' text disables the button.
                    If Codigo_Usuario_Vendedor = txt_Vendedor.Text Then
                        btn_Editar.Enabled = True
                    Else
                        btn_Editar.Enabled = False
                    End If
                Else
                    btn_Editar.Enabled = False
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Operadora_Celular_GotFocus(sender As Object, e As EventArgs) Handles txt_Operadora_Celular.GotFocus
        Call ComFocus(Me, txt_Operadora_Celular, "Operadora do Celular.")
    End Sub

    Private Sub btnBuscarCep_Click(sender As Object, e As EventArgs) Handles btnBuscarCep.Click
        Try
            If ValidarCamposBuscaCep() = True Then
                ' lbl_Cidade is split at its first "/": the first argument is everything after the
                ' slash and the second is everything before it. For "ABC/XY" the slash is at index
                ' 3, so Mid(text, 5, 6) gives "XY" and Mid(text, 1, 3) gives "ABC". The typed
                ' address is passed as the third argument.
                Using frm As New frmBuscarCep(Mid(lbl_Cidade.Text, lbl_Cidade.Text.IndexOf("/") + 2, lbl_Cidade.Text.Length), Mid(lbl_Cidade.Text, 1, lbl_Cidade.Text.IndexOf("/")), txt_Endereco.Text)
                ' FormOrigem is set before ShowDialog so the dialog has this form available while
                ' it is open. Using disposes the dialog once ShowDialog returns.
                frm.FormOrigem = Me
                frm.ShowDialog()
                End Using
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Endereco_TextChanged(sender As Object, e As EventArgs) Handles txt_Endereco.TextChanged
        ' The search button's enabled state is recomputed on every change to the address, using
        ' the same ValidarCamposBuscaCep check that the click handler repeats before opening the
        ' dialog.
        ValidarBotaoBuscarCep()
    End Sub

    Private Sub ValidarBotaoBuscarCep()
        btnBuscarCep.Enabled = ValidarCamposBuscaCep()
    End Sub
End Class
