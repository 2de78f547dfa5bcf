' Validates the conversion unit and warehouse codes typed on the stock-count item form, and fills
' the labels and fields that depend on them. A unit code is looked up in TBL_MATERIAIS_UNIDADE,
' and its factor is kept in the shared field Nr_Fator_Conversao. Conversao_Unidade then multiplies
' ed_NrQuantidade by that factor into lbl_NrQuantidade_Convertida. A warehouse code is checked
' against the current company and branch before the product's current stock for that warehouse is
' loaded into ed_NrEstoque_Atual. Other routines show the material's sale and average cost prices,
' pick a default warehouse code and open the serial-number detail form.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Linq
Imports Mivorio.Empresarial.BD.Tabelas.Estoque.ContagemEstoque
Imports Mivorio.Empresarial.Bibliotecas.Bibliotecas.Estoque
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Repositorio.Comercial
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Materiais_Contagem_Estoque_Itens
   Inherits System.Windows.Forms.Form

#Region "Conversão"

   ''' <summary>
   ''' Runs when the unit box loses focus; setting e.Cancel keeps focus in the box until a code that
   ''' exists is entered or the box is cleared.
   ''' </summary>
   Private Sub txt_Unidade_Conversao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Unidade_Conversao.Validating
      Try
         ' An empty box is accepted: the error icon is cleared and Conversao_Unidade resets the
         ' factor, label and converted quantity.
         If Trim(txt_Unidade_Conversao.Text) = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "", ErrorIconAlignment.MiddleLeft)
            Conversao_Unidade()
            Exit Sub
         End If
         ' Text equal to txt_DescCampo leaves every field as it is.
         If txt_Unidade_Conversao.Text = txt_DescCampo Then
            Exit Sub
         End If
         If IsNumeric(txt_Unidade_Conversao.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Unidade."
            Application.DoEvents()

            Dim Rst_Pesquisa As New ADODB.Recordset
            Dim Comando As String

            With Rst_Pesquisa
               ' A client-side cursor makes RecordCount report the real row count, which the
               ' checks below depend on.
               .ActiveConnection = CnBanco
               .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Comando = "SELECT NR_FATOR_CONVERSAO, DS_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE " &
                      "WHERE CD_UNIDADE = " & txt_Unidade_Conversao.Text
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Comando)
            Comando = String.Empty

            ' An unknown code shows the error and blocks leaving the box; the factor from the
            ' previous valid code is not reset here.
            If Rst_Pesquisa.RecordCount = 0 Then
               Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
               e.Cancel = True
            Else
               lbl_Unidade_Conversao.Text = Rst_Pesquisa.Fields("DS_UNIDADE").Value
               Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "", ErrorIconAlignment.MiddleLeft)

               ' The description set just above is overwritten by Conversao_Unidade, which adds
               ' the factor and converted quantity.
               Call Conversao_Unidade()
            End If
            Rst_Pesquisa.Close()
            Rst_Pesquisa = Nothing
         Else
            ' Non-numeric text is not rejected; it zeroes the factor and converted quantity
            ' instead.
            Nr_Fator_Conversao = 0
            lbl_NrQuantidade_Convertida.Text = 0
            lbl_Unidade_Conversao.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "", ErrorIconAlignment.MiddleLeft)
         End If
      Catch Exc As Exception
         Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Unidade_Conversao_Click(sender As Object, e As System.EventArgs) Handles btn_Unidade_Conversao.Click
      Try
         frm_Nome = Me.Name & "_Unidade"
         ' After the search form returns, Conversao_Unidade recomputes from whatever code the box
         ' holds at that point.
         Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Unidade", False, False)
         Call Conversao_Unidade()
      Catch Exc As Exception
         Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Reads the factor for the unit code and rebuilds the unit label and converted quantity. Each
   ''' exit path that finds no usable unit sets the factor to 0 and hides the converted quantity.
   ''' </summary>
   Private Sub Conversao_Unidade()
      Try
         If IsNumeric(txt_Unidade_Conversao.Text) = False Then
            lbl_Unidade_Conversao.Text = ""
            lbl_NrQuantidade_Convertida.Text = 0
            lbl_NrQuantidade_Convertida.Visible = False
            Nr_Fator_Conversao = 0
            Exit Sub
         End If
         st_Status.Text = "Aguarde... Verificando Unidade de Conversão."
         Application.DoEvents()

         Dim Rst_Pesquisa As New ADODB.Recordset
         Dim Comando As String

         With Rst_Pesquisa
            .ActiveConnection = CnBanco
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
         End With
         Comando = "SELECT NR_FATOR_CONVERSAO, DS_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE " &
                   "WHERE (CD_UNIDADE = " & txt_Unidade_Conversao.Text & ")"
         Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Comando)
         Comando = String.Empty

         ' With a matching unit, the factor is stored first so the multiplication below can use
         ' it.
         If Rst_Pesquisa.RecordCount > 0 Then
            Nr_Fator_Conversao = Rst_Pesquisa.Fields("NR_FATOR_CONVERSAO").Value
            lbl_Unidade_Conversao.Text = Rst_Pesquisa.Fields("DS_UNIDADE").Value & "  (Fator de Conversão: " & Nr_Fator_Conversao & ")"
         Else
            lbl_Unidade_Conversao.Text = ""
            lbl_NrQuantidade_Convertida.Text = 0
            lbl_NrQuantidade_Convertida.Visible = False
            Nr_Fator_Conversao = 0
            ' The recordset is closed before this early exit because the shared close further down
            ' is skipped.
            Rst_Pesquisa.Close()
            Rst_Pesquisa = Nothing
            Exit Sub
         End If
         Rst_Pesquisa.Close()
         Rst_Pesquisa = Nothing

         st_Status.Text = "Aguarde... Pesquisando Valor de Conversão."
         Application.DoEvents()

         ' For example, a quantity of 10 with a factor of 12 gives 120. A factor of 0 leaves the
         ' previous converted value in place. A quantity that is not numeric makes CDbl throw, and
         ' the Catch handles it.
         If IsNumeric(txt_Unidade_Conversao.Text) And CDbl(Nr_Fator_Conversao) > 0 Then
            lbl_NrQuantidade_Convertida.Text = CDbl(ed_NrQuantidade.Text) * CDbl(Nr_Fator_Conversao)
         End If

         Call Formata_Campos()

         ' The label ends up as the description, the factor and the converted quantity, for
         ' example "CX  (Fator de Conversão: 12) Qtde Convert.: 120".
         lbl_Unidade_Conversao.Text = lbl_Unidade_Conversao.Text & " Qtde Convert.: " & lbl_NrQuantidade_Convertida.Text
         st_Status.Text = "Pronto."
      Catch Exc As Exception
         Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
      End Try
   End Sub

#End Region

#Region "Almoxarifado"

   Private Sub txt_Almoxarifado_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Almoxarifado.GotFocus
      ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.", 0)
   End Sub

   Private Sub txt_Almoxarifado_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Almoxarifado.KeyDown
      Try
         ' The key held in Cd_Campo_Pesq opens the same search as the warehouse button.
         If e.KeyCode = Cd_Campo_Pesq Then
            Call btn_Almoxarifado_Click(sender, e)
         End If
      Catch Exc As Exception
         Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Almoxarifado_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
      ' Each typed character is replaced by the character whose code Numeros returns for it.
      e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
   End Sub

   Private Sub txt_Almoxarifado_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Almoxarifado.LostFocus
      SemFocus(Me, txt_Almoxarifado, 1)
   End Sub

   ''' <summary>
   ''' The warehouse code is required. An empty box shows the error icon but does not cancel, so
   ''' focus can still move on.
   ''' </summary>
   Private Sub txt_Almoxarifado_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Almoxarifado.Validating
      Try
         If txt_Almoxarifado.Text = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            lbl_Almoxarifado.Text = ""
            Exit Sub
         End If
         If txt_Almoxarifado.Text = txt_DescCampo Then
            Exit Sub
         End If
         If IsNumeric(txt_Almoxarifado.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
            Application.DoEvents()

            Dim Rst_Pesquisa As New ADODB.Recordset
            Dim Comando As String = ""

            With Rst_Pesquisa
               .ActiveConnection = CnBanco
               .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            ' The lookup is limited to the current company and branch, so a code from another
            ' branch counts as not found.
            Comando = "SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO " &
                      "WHERE CD_ALMOXARIFADO = " & txt_Almoxarifado.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Comando)
            Comando = String.Empty

            If Rst_Pesquisa.RecordCount = 0 Then
               Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
               e.Cancel = True
            Else
               lbl_Almoxarifado.Text = Rst_Pesquisa.Fields("DS_ALMOXARIFADO").Value
               Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

               Dim Ds_Produtos As New DataSet
               ' Current stock is read for this product, branch and warehouse. The first row's
               ' NR_ESTOQUE is shown, or 0 when there are no rows. If no table comes back, the
               ' field keeps its old value.
               Ds_Produtos = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, txt_Almoxarifado.Text) ' 1) Estoque
               If Ds_Produtos.Tables.Count > 0 Then
                  If Ds_Produtos.Tables(0).Rows.Count > 0 Then
                     ed_NrEstoque_Atual.Text = Ds_Produtos.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString()
                  Else
                     ed_NrEstoque_Atual.Text = 0
                  End If
               End If
            End If
            Rst_Pesquisa.Close()
            Rst_Pesquisa = Nothing
         Else
            ' Non-numeric text only clears the description and the error icon; the stock field is
            ' left unchanged.
            lbl_Almoxarifado.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
         End If
      Catch Exc As Exception
         Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Almoxarifado_Click(sender As Object, e As System.EventArgs) Handles btn_Almoxarifado.Click
      Try
         frm_Nome = Me.Name & "_Almoxarifado"
         Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)

         Dim Ds_Produtos As New DataSet
         ' Stock is reloaded after the search using the code now in the box, even if the search
         ' did not change it.
         Ds_Produtos = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, txt_Almoxarifado.Text) ' 1) Estoque
         If Ds_Produtos.Tables.Count > 0 Then
            If Ds_Produtos.Tables(0).Rows.Count > 0 Then
               ed_NrEstoque_Atual.Text = Ds_Produtos.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString()
            Else
               ed_NrEstoque_Atual.Text = 0
            End If
         End If
      Catch Exc As Exception
         Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
      End Try
   End Sub

#End Region

   ''' <summary>
   ''' Shows the sale price and average cost for the product typed as a material code or barcode.
   ''' Lookup is limited to active, non-service materials offered at the current branch.
   ''' </summary>
   Private Sub Carrega_Label_Valores()
      Try
         If IsNumeric(txt_Produto.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
            Application.DoEvents()

            Dim Comando As String
            Dim Rst_Pesquisa As New ADODB.Recordset

            With Rst_Pesquisa
               .ActiveConnection = CnBanco
               .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            ' CD_FILIAL_MATERIAL holds either NULL (all branches) or branch codes separated by
            ' semicolons. With branch 3, the values "3", "1;3", "3;5" and "1;3;5" match the exact,
            ' '%;3', '3;%' and '%;3;%' patterns in turn.
            Comando = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, VL_VENDA, VL_CUSTO_MEDIO FROM DBO.SEL_MATERIAIS WHERE (X_SERVICO = 0) AND " &
                      "(CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "') AND (X_ATIVO = 1) AND " &
                      "(CD_FILIAL_MATERIAL IS NULL OR " &
                      "CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR " &
                      "CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR " &
                      "CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
            ' Opening is retried for as long as Get_DeadLock returns True; any other result leaves
            ' the loop, even if the recordset never opened.
            Do While True
               Try
                  Rst_Pesquisa.Open(Comando, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly, -1)
                  Exit Do
               Catch ex As Exception
                  If Not Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex.Message & vbNewLine & "Comando: " & Comando) Then Exit Do
               End Try
            Loop
            Comando = String.Empty

            ' When X_Pesquisa_Cod_Identificacao_Vinculado is set and nothing matched, the search
            ' widens to CD_IDENTIFICACAO plus the condition text that
            ' Get_Materiais_Codigo_Identificacao adds inside the same parenthesis. Unlike the
            ' first query, this one has no X_ATIVO condition.
            If X_Pesquisa_Cod_Identificacao_Vinculado Then
               If Rst_Pesquisa.RecordCount = 0 Then
                  ' A state of 1 means the recordset is open, and it must be closed before it is
                  ' reopened with the new command.
                  If Rst_Pesquisa.State = 1 Then Rst_Pesquisa.Close()
                  Comando = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, VL_VENDA, VL_CUSTO_MEDIO FROM DBO.SEL_MATERIAIS WHERE (X_SERVICO = 0) AND  " &
                            "(CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ") AND " &
                            "(CD_FILIAL_MATERIAL IS NULL OR " &
                            "CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR " &
                            "CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR " &
                            "CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                  Do While True
                     Try
                        Rst_Pesquisa.Open(Comando, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly, -1)
                        Exit Do
                     Catch ex As Exception
                        If Not Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex.Message & vbNewLine & "Comando: " & Comando) Then Exit Do
                     End Try
                  Loop
                  Comando = String.Empty
               End If
            End If

            ' Both values use the "##0.000" format, so 12.5 appears as "12.500". With no match,
            ' the label keeps its previous text.
            If Rst_Pesquisa.RecordCount > 0 Then
               lbl_Vl_Venda.Text = " Vl. Venda: " & Format(CDbl(Rst_Pesquisa.Fields("VL_VENDA").Value), "##0.000") & "   Vl. Custo Médio: " & Format(CDbl(Rst_Pesquisa.Fields("VL_CUSTO_MEDIO").Value), "##0.000")
            End If
            Rst_Pesquisa.Close()
            Rst_Pesquisa = Nothing

         End If

         ' Formata_Campos runs even when the product code is not numeric and no lookup took place.
         Call Formata_Campos()

      Catch Exc As Exception
         Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' The code from AlmoxarifadoRepositorio wins when it is positive. Otherwise
   ''' Cod_Almoxarifado_Padrao is used when it is numeric, and 0 means none was found. A non-numeric
   ''' product is passed to the repository as 0.
   ''' </summary>
   Private Function ObterCodigoAlmoxarifadoPadrao() As Integer
      Dim CodigoAlmoxarifadoNumeroSerie As Integer = AlmoxarifadoRepositorio.OterAlmoxarifadoPadraoMaterial(CInt(If(IsNumeric(txt_Produto.Text), txt_Produto.Text, 0)), 0, CInt(Codigo_Empresa), CInt(Codigo_Filial))

      If CodigoAlmoxarifadoNumeroSerie > 0 Then Return CodigoAlmoxarifadoNumeroSerie

      If IsNumeric(Cod_Almoxarifado_Padrao) Then Return CInt(Cod_Almoxarifado_Padrao)

      Return 0
   End Function

   Private Sub btn_NumeroSerie_Click(sender As Object, e As EventArgs) Handles btn_NumeroSerie.Click
      ' The serial-number form opens only once lbl_ID holds a numeric value, so an item without an
      ' ID does nothing.
      If Not IsNumeric(lbl_ID.Text) Then Exit Sub

      Call Centra_Detalhamento(frm_Contagem_Estoque_Itens_Numero_Serie, 3)
   End Sub

End Class
