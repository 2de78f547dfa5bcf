' Handles the per-product step of the stock-count check and the lookup fields for company, branch,
' subgroup, group and brand. Verifica_Produto_Coletor takes a scanned code and resolves it to a
' material through TBL_MATERIAIS, with an optional fallback to SEL_MATERIAIS. It then either adds
' the counted quantity to the current user's TMP_INVENTARIO row or writes a line to the
' tv_Inconsistencias tree. Each lookup field follows one pattern: focus handlers call
' ComFocus/SemFocus, the search key opens the matching search form, and Validating queries the
' shared CnBanco connection. Validating then either fills the description label or flags the field
' and cancels.
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Materiais_Conferencia_Estoque
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves one collected product code and records its counted quantity. A product is matched
    ''' by numeric code, barcode or identification code. When it is in the current user's
    ''' TMP_INVENTARIO it is marked as checked and its quantities are adjusted. When the code
    ''' matches no material, or the material has no inventory row for this user, a line is added to
    ''' tv_Inconsistencias instead.
    ''' </summary>
    Private Sub Verifica_Produto_Coletor(ByVal Codigo_Produto As String, ByVal Nr_Quantidade_Contagem As String)
        Try
            ' ------------------------------------
            ' Faz a Pesquisa do Produto Coletado.
            ' ------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
            ' Lets the status bar repaint before the database round trip blocks the UI thread.
            Application.DoEvents()

            ' A client-side cursor is set so that RecordCount returns the real row count, which
            ' both the fallback test and the found test below depend on.
            Dim Rst_Pesquisa As New ADODB.Recordset
            Dim Sql_Pesquisa As String = ""
            ' Gives the code as-is when it is all digits, otherwise the word NULL. A code such as
            ' "ABC123" then yields CD_MATERIAL = NULL, which matches no row, and the barcode and
            ' identification comparisons decide the match.
            Dim Cd_Material_Sql As String = Codigo_Numerico_Sql(Codigo_Produto)
            ' Doubles embedded single quotes so the code can sit inside the quoted SQL literals.
            ' Appending an empty string turns a Nothing argument into an empty string first.
            Dim Cd_Texto_Sql As String = Replace(Codigo_Produto & "", "'", "''")

            With Rst_Pesquisa
                ' The recordset is bound to the shared CnBanco connection, the same one used later
                ' for the UPDATE.
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' ---------------------------------------------------
            ' Pesquisa no Cadastro de Produtos RESUMIDO.
            ' ---------------------------------------------------
            Sql_Pesquisa = "SELECT CD_MATERIAL, DS_MATERIAL, " & _
                           "NR_INDICE_CALCULO_QUANTIDADE_PESO " & _
                           "FROM DBO.TBL_MATERIAIS " & _
                           "WHERE (CD_MATERIAL = " & Cd_Material_Sql & " OR " & _
                                  "CD_CODBARRA = '" & Cd_Texto_Sql & "' OR " & _
                                  "CD_IDENTIFICACAO = '" & Cd_Texto_Sql & "') AND " & _
                                 "(X_SERVICO = 0) AND " & _
                                 "(X_ATIVO = 1) AND " & _
                                  "(CD_FILIAL_MATERIAL IS NULL OR " & _
                                   "CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR " & _
                                   "CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR " & _
                                   "CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

            ' The current method's name and the form name are passed along with the SQL,
            ' presumably for error reporting.
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Sql_Pesquisa)
            ' The SQL text is cleared once the recordset is open, since the same variable is
            ' reused for the fallback query.
            Sql_Pesquisa = String.Empty

            ' --------------------------------------------------------------
            ' Caso a Pesquisa não tenha Retornado Nenhum Produto com um 
            ' Cadastro Principal, Verifica nos Códigos de Identificação.
            ' --------------------------------------------------------------
            If X_Pesquisa_Cod_Identificacao_Vinculado Then
                ' The fallback runs only when the flag is on and the primary lookup found nothing.
                ' The second query reads SEL_MATERIAIS, has no X_SERVICO filter, and appends the
                ' extra conditions from Get_Materiais_Codigo_Identificacao inside the OR group.
                If Rst_Pesquisa.RecordCount = 0 Then
                    ' State 1 is adStateOpen. The recordset must be closed before Abrir_RecordSet
                    ' reopens it with the new SQL.
                    If Rst_Pesquisa.State = 1 Then Rst_Pesquisa.Close()

                    ' The branch filter is the same as in the first query. CD_FILIAL_MATERIAL is
                    ' either null (any branch) or a semicolon-separated list. For branch 3, the
                    ' values "3", "1;3", "3;5" and "1;3;5" all match.
                    Sql_Pesquisa = "SELECT CD_MATERIAL, DS_MATERIAL, " & _
                                   "NR_INDICE_CALCULO_QUANTIDADE_PESO " & _
                                   "FROM DBO.SEL_MATERIAIS " & _
                                   "WHERE (CD_MATERIAL = " & Cd_Material_Sql & " OR " & _
                                          "CD_CODBARRA = '" & Cd_Texto_Sql & "' OR " & _
                                          "CD_IDENTIFICACAO = '" & Cd_Texto_Sql & "'" & Get_Materiais_Codigo_Identificacao(Codigo_Produto, False, False) & ") AND " & _
                                  "(X_ATIVO = 1) AND " & _
                                   "(CD_FILIAL_MATERIAL IS NULL OR " & _
                                    "CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR " & _
                                    "CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR " & _
                                    "CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                    ' Reuses the same Rst_Pesquisa object, so the checks below read whichever
                    ' query ran last.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Sql_Pesquisa)
                    ' Cleared again after the fallback recordset has been opened.
                    Sql_Pesquisa = String.Empty
                End If
            End If

            ' -------------------------------------------------
            ' Encontrou o Produto ...
            ' -------------------------------------------------
            If Rst_Pesquisa.RecordCount > 0 Then
                ' ---------------------------------------
                ' Verifica se o Produto já foi Contado.
                ' ---------------------------------------
                If Busca_Count("TMP_INVENTARIO", "CD_MATERIAL = " & Rst_Pesquisa.Fields("CD_MATERIAL").Value & " AND CD_USUARIO = " & Codigo_Usuario) > 0 Then
                    ' The weight/quantity index from the first matched row becomes the multiplier.
                    ' Only the first row is read, even if the code matched several materials.
                    Dim iQtd As String = CDbl(Rst_Pesquisa.Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value)

                    ' The status bar is updated and repainted before the UPDATE runs.
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Quantidades."
                    ' Lets the new status text show before CnBanco.Execute blocks.
                    Application.DoEvents()
                    ' When the index is positive, the counted amount is count times index;
                    ' otherwise the raw count is used. For example, count 2 with index 1.5 gives
                    ' 3, so NR_QUANTIDADE_DIFERENCA drops by 3 and NR_QUANTIDADE_COLETOR rises by
                    ' 3. Commas are replaced with dots so a value formatted with a decimal comma,
                    ' such as 2,5, reaches SQL as 2.5.
                    CnBanco.Execute("UPDATE DBO.TMP_INVENTARIO SET X_CONFERIDO = 1, " &
                                    "NR_QUANTIDADE_DIFERENCA = NR_QUANTIDADE_DIFERENCA - " & IIf(iQtd > 0, Replace(Nr_Quantidade_Contagem * iQtd, ",", "."), Replace(CDbl(Nr_Quantidade_Contagem), ",", ".")) & ", " &
                                    "NR_QUANTIDADE_COLETOR = NR_QUANTIDADE_COLETOR + " & IIf(iQtd > 0, Replace(Nr_Quantidade_Contagem * iQtd, ",", "."), Replace(CDbl(Nr_Quantidade_Contagem), ",", ".")) & " " &
                                    "WHERE CD_MATERIAL = " & Rst_Pesquisa.Fields("CD_MATERIAL").Value & " AND " &
                                          "CD_USUARIO = " & Codigo_Usuario)
                Else
                    ' On the first inconsistency the tree gets a header line and a blank spacer.
                    ' Later inconsistencies only append their own line and a spacer.
                    If tv_Inconsistencias.Nodes.Count <= 0 Then
                        tv_Inconsistencias.Nodes.Add("Foram Encontradas Inconsistências.")
                        tv_Inconsistencias.Nodes.Add("")
                        ' The material code is padded to nine digits, so 123 shows as [ 000000123
                        ' ], followed by the material description.
                        tv_Inconsistencias.Nodes.Add("Produto não Localizado no Arquivo: " & Codigo_Produto & " - [ " & Format(CDbl(Rst_Pesquisa.Fields("CD_MATERIAL").Value), "000000000") & " ] " & Rst_Pesquisa.Fields("DS_MATERIAL").Value)
                        tv_Inconsistencias.Nodes.Add("")
                    Else
                        ' This line has the same format as the first-entry case, without the
                        ' header.
                        tv_Inconsistencias.Nodes.Add("Produto não Localizado no Arquivo: " & Codigo_Produto & " - [ " & Format(CDbl(Rst_Pesquisa.Fields("CD_MATERIAL").Value), "000000000") & " ] " & Rst_Pesquisa.Fields("DS_MATERIAL").Value)
                        tv_Inconsistencias.Nodes.Add("")
                    End If
                End If

                ' Clears any error icon on txt_Produto whenever a material was found, whether or
                ' not it was in the inventory file.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                ' -------------------------------------
                ' Não Encontrou o Produto no Cadastro.
                ' -------------------------------------
            Else
                ' This branch handles a code that matched no material. The header logic is the
                ' same as above, but the line carries only the scanned code, because there is no
                ' material row to read.
                If tv_Inconsistencias.Nodes.Count <= 0 Then
                    tv_Inconsistencias.Nodes.Add("Foram Encontradas Inconsistências.")
                    tv_Inconsistencias.Nodes.Add("")
                    tv_Inconsistencias.Nodes.Add("Produto não Localizado no Arquivo: " & Codigo_Produto)
                    tv_Inconsistencias.Nodes.Add("")
                Else
                    tv_Inconsistencias.Nodes.Add("Produto não Localizado no Arquivo: " & Codigo_Produto)
                    tv_Inconsistencias.Nodes.Add("")
                End If
            End If
            ' Close is called on every path that reaches this point, whichever query ran last.
            Rst_Pesquisa.Close()

            Rst_Pesquisa = Nothing
        Catch ex As Exception
            ' Any failure, including a type conversion on the quantity or an error opening the
            ' recordset, is passed to Trata_Erros with the method name instead of propagating.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the code unchanged only when every character is an ASCII digit 0–9, and returns the
    ''' text NULL for empty, Nothing or any other character. For example, "00123" stays "00123" and
    ''' "12-3" becomes "NULL". No length limit is applied.
    ''' </summary>
    Private Function Codigo_Numerico_Sql(ByVal Codigo As String) As String
        If String.IsNullOrEmpty(Codigo) Then Return "NULL"
        For Each c As Char In Codigo
            If c < "0"c OrElse c > "9"c Then Return "NULL"
        Next
        Return Codigo
    End Function

#Region " Empresa "

    Private Sub ed_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Empresa.GotFocus
        ' The message and the final argument 1 are handed to ComFocus when the company field gains
        ' focus.
        Call ComFocus(Me, ed_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub ed_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Empresa.LostFocus
        Call SemFocus(Me, ed_Empresa, 1)
    End Sub

    Private Sub ed_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Empresa.KeyPress
        ' Every typed character is replaced with the character code NumerosP returns for it, which
        ' is how this field filters keyboard input.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ed_Empresa.KeyDown
        Try
            ' Pressing the configured search key Cd_Campo_Pesq opens the same search as clicking
            ' btn_Empresa.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Empresa_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the company code when focus leaves the field. A numeric code is looked up in
    ''' TBL_EMPRESAS. If no row exists, the field is flagged and e.Cancel keeps focus in it until a
    ''' valid code is entered.
    ''' </summary>
    Private Sub ed_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Empresa.Validating
        Dim Rst_Pesquisa As Recordset
        Dim Sql_Pesquisa As String

        Try
            ' When the field still shows txt_DescCampo, validation is skipped and the label and
            ' error icon are left as they are.
            If ed_Empresa.Text = txt_DescCampo Then Exit Sub

            ' A non-numeric entry, including empty, is not an error here. It clears the label and
            ' the error icon and lets focus move on.
            If IsNumeric(ed_Empresa.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Rst_Pesquisa = New ADODB.Recordset
                With Rst_Pesquisa
                    .ActiveConnection = CnBanco
                    ' A client cursor is needed so that the RecordCount test below is reliable.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Sql_Pesquisa = "SELECT CD_EMPRESA, DS_EMPRESA " & _
                               "FROM DBO.TBL_EMPRESAS " & _
                               "WHERE CD_EMPRESA = " & ed_Empresa.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Sql_Pesquisa)
                Sql_Pesquisa = String.Empty

                If Rst_Pesquisa.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Setting e.Cancel keeps focus in ed_Empresa.
                    e.Cancel = True
                Else
                    lbl_Empresa.Text = Rst_Pesquisa.Fields("DS_EMPRESA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst_Pesquisa.Close()
                Rst_Pesquisa = Nothing
            Else
                lbl_Empresa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        Try
            ' Stores this form's name in frm_Nome before Centra_Pesquisa shows the company search
            ' form.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)   '---> Padrão do Sistema.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Filial "

    Private Sub ed_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.GotFocus
        ' Same focus handling as the company field, with the branch message.
        Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
        ' Branch input goes through the same NumerosP character filter as the company field.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ed_Filial.KeyDown
        Try
            ' The search key opens the branch search, just like the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the branch code against TBL_EMPRESAS_FILIAIS for a company. The same rules apply
    ''' as for the company field: skip on txt_DescCampo, clear on non-numeric input, cancel when not
    ''' found.
    ''' </summary>
    Private Sub ed_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Dim Rst_Pesquisa As Recordset
        Dim Sql_Pesquisa As String

        Try
            ' The branch check is skipped while the field shows txt_DescCampo.
            If ed_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(ed_Filial.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Rst_Pesquisa = New ADODB.Recordset
                With Rst_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The branch is looked up under the code typed in ed_Empresa, or under Codigo_Empresa when that field holds no number.
                Sql_Pesquisa = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS " & _
                               "WHERE CD_FILIAL = " & ed_Filial.Text & " AND " & _
                                     "CD_EMPRESA = " & IIf(IsNumeric(ed_Empresa.Text), ed_Empresa.Text, Codigo_Empresa)

                ' Only DS_FILIAL is selected, since the label is the only thing filled from the
                ' result.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Sql_Pesquisa)
                Sql_Pesquisa = String.Empty

                If Rst_Pesquisa.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    ' An unknown branch for that company keeps focus in ed_Filial.
                    e.Cancel = True
                Else
                    lbl_Filial.Text = Rst_Pesquisa.Fields("DS_FILIAL").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst_Pesquisa.Close()
                Rst_Pesquisa = Nothing
                ' -------------------------------------------------------------
            Else
                ' A non-numeric branch clears the label and any previous error icon.
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            ' frm_Nome is set to this form before the branch search form opens, as in the company
            ' lookup.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)   '---> Padrão do Sistema.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " SubGrupo "

    Private Sub txt_SubGrupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.GotFocus
        ' Subgroup focus handling, with the same arguments as the other numeric fields.
        Call ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.LostFocus
        Call SemFocus(Me, txt_SubGrupo, 1)
    End Sub

    Private Sub txt_SubGrupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        ' The same NumerosP keystroke filter applies to the subgroup code.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try
            ' The search key opens the subgroup search form.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_SubGrupo_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the subgroup code against TBL_MATERIAIS_SUBGRUPO, accepting only rows with X_ATIVO
    ''' = 1. An inactive subgroup therefore behaves exactly like a missing one and cancels the focus
    ''' change.
    ''' </summary>
    Private Sub txt_SubGrupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating
        Dim Rst_Pesquisa As Recordset
        Dim Sql_Pesquisa As String

        Try
            ' Validation is skipped while the field holds txt_DescCampo.
            If txt_SubGrupo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_SubGrupo.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                Application.DoEvents()

                Rst_Pesquisa = New ADODB.Recordset
                With Rst_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Sql_Pesquisa = "SELECT CD_SUBGRUPO, DS_SUBGRUPO " & _
                               "FROM DBO.TBL_MATERIAIS_SUBGRUPO " & _
                               "WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text & " AND " & _
                                     "(X_ATIVO = 1)"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Sql_Pesquisa)
                Sql_Pesquisa = String.Empty

                If Rst_Pesquisa.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' An unknown or inactive subgroup keeps focus in txt_SubGrupo.
                    e.Cancel = True
                Else
                    lbl_SubGrupo.Text = Rst_Pesquisa.Fields("DS_SUBGRUPO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst_Pesquisa.Close()
                Rst_Pesquisa = Nothing
                ' -------------------------------------------------------------
            Else
                ' A non-numeric subgroup clears the label and the error icon without cancelling.
                lbl_SubGrupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SubGrupo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_SubGrupo.Click
        Try
            ' frm_Nome is set to this form before the subgroup search form is shown.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Grupo "

    Private Sub txt_Grupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.GotFocus
        ' Group focus handling, with the same arguments as the other numeric fields.
        Call ComFocus(Me, txt_Grupo, "Código do Grupo.", 1)
    End Sub

    Private Sub txt_Grupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.LostFocus
        Call SemFocus(Me, txt_Grupo, 1)
    End Sub

    Private Sub txt_Grupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        ' The same NumerosP keystroke filter applies to the group code.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Grupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            ' The search key opens the group search form.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Grupo_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the group code against TBL_MATERIAIS_GRUPO, accepting only active rows. The flow
    ''' is the same as for the subgroup: skip, look up, then flag and cancel, or fill lbl_Grupo.
    ''' </summary>
    Private Sub txt_Grupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Dim Rst_Pesquisa As Recordset
        Dim Sql_Pesquisa As String

        Try
            ' The group check is skipped while the field holds txt_DescCampo.
            If txt_Grupo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Grupo.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                Application.DoEvents()

                Rst_Pesquisa = New ADODB.Recordset
                With Rst_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Sql_Pesquisa = "SELECT CD_GRUPO, DS_GRUPO " & _
                               "FROM DBO.TBL_MATERIAIS_GRUPO " & _
                               "WHERE CD_GRUPO = " & txt_Grupo.Text & " AND " & _
                                     "(X_ATIVO = 1)"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Sql_Pesquisa)
                Sql_Pesquisa = String.Empty

                If Rst_Pesquisa.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' An unknown or inactive group keeps focus in txt_Grupo.
                    e.Cancel = True
                Else
                    lbl_Grupo.Text = Rst_Pesquisa.Fields("DS_GRUPO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst_Pesquisa.Close()
                Rst_Pesquisa = Nothing
                ' -------------------------------------------------------------
            Else
                ' A non-numeric group clears the label and the error icon without cancelling.
                lbl_Grupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Grupo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Grupo.Click
        Try
            ' frm_Nome is set to this form before the group search form is shown.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Marca "

    Private Sub txt_Marca_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.GotFocus
        ' Unlike the other fields, ComFocus gets 0 here, while SemFocus below still gets 1.
        Call ComFocus(Me, txt_Marca, "Código da Marca.", 0)
    End Sub

    Private Sub txt_Marca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.LostFocus
        ' Leaving the brand field calls SemFocus with 1, like the other fields.
        Call SemFocus(Me, txt_Marca, 1)
    End Sub

    ''' <summary>
    ''' The brand field has no KeyPress filter or Validating handler here, so any typed character is
    ''' accepted. Only the search key does anything.
    ''' </summary>
    Private Sub txt_Marca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Marca.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key triggers the same handler as the brand button.
                Call btn_Marca_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
