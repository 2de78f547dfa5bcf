' Fills an invoice item's tax rates and CME code and description (an Impostos_Produtos object),
' and validates the Obra and discount fields of the items form. Get_Aliquota_Impostos_Produtos
' asks the business-layer tax grid service, resolved through IoC.Kernel, for the product's rates,
' and falls back to BusarDadosImpostosProduto when it returns nothing.
' Busca_Natureza_Impostos_Produtos finds the CME through a cascade of ADODB queries on the shared
' CnBanco connection. At each step it picks the DUF or FUF columns by comparing the item's UF with
' Ds_UF_Filial. Exceptions in these lookups and in the Obra validation are reported through
' Trata_Erros rather than thrown.
Imports dalroLor.Funcoes
Imports System.ComponentModel
Imports Ninject

Partial Public Class frm_Notas_Faturamento_Itens
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Compared with Impostos_Produtos.UF to choose the DUF columns when they are equal and the FUF
  ''' columns otherwise. While it is Nothing, VB compares it as an empty string, so any non-empty UF
  ''' takes the FUF columns.
  ''' </summary>
  Private Ds_UF_Filial As String

  Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
  ''' <summary>
  ''' Its text goes through CInt for the tax grid service, so it must hold an integer when rates are
  ''' fetched; otherwise the conversion throws and Trata_Erros reports it.
  ''' </summary>
  Friend WithEvents ed_Lancamento As System.Windows.Forms.TextBox
  Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel

#Region "Aliquotas"

  Private Sub Get_Aliquota_Impostos_Produtos(Impostos_Produtos As frm_Notas_Faturamento_Itens.Impostos_Produtos)
    Try

      ' The guard reads the text box, while both lookups below use Impostos_Produtos.Produto
      ' instead.
      If Not IsNumeric(txt_Produto.Text) Then Exit Sub

      Dim Banco As Mivorio.Empresarial.BD.BancoContexto = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)()

      Dim Origem = Mivorio.Empresarial.Entities _
           .Faturamento.OrigemPagamento.VendaParaRevendedor

      ' The service gets the database context, the reseller-sale origin, the code from
      ' ed_Lancamento and Nothing. Buscar takes the product as an Integer, and a Nothing result
      ' means there is no grid entry for it.
      Dim Lancamento = New Mivorio.Empresarial.Negocios _
          .Faturamento.BuscaGradeTributariaServico _
          (Banco, Origem, CInt(ed_Lancamento.Text), Nothing) _
          .Buscar(CInt(Impostos_Produtos.Produto))

      If Not Lancamento Is Nothing Then
        ' The CME is replaced only when the grid gives a positive code, so a zero keeps whatever
        ' Cod_CME already held, for example from Busca_Natureza_Impostos_Produtos.
        If (Lancamento.CodigoCmeSaida > 0) Then
          Impostos_Produtos.Cod_CME = Lancamento.CodigoCmeSaida
          Impostos_Produtos.Ds_CME = Lancamento.DescricaoCmeSaida
        End If
        Impostos_Produtos.Aliquota_Margem_ST = Lancamento.MargemSituacaoTributaria
        Impostos_Produtos.Aliquota_ICMS = Lancamento.AliquotaIcms
        Impostos_Produtos.Aliquota_ICMS_ST = Lancamento.AliquotaIcmsSubstituto
        Impostos_Produtos.Pr_Reducao_ICMS = Lancamento.PercentualReducaoIcms
        Impostos_Produtos.Pr_Reducao_ICMS_ST = Lancamento.PercentualReducaoIcmsSt
        ' The IPI rate is not part of the grid result and is read from TBL_MATERIAIS for the
        ' product, with Decimal.Zero as the second argument.
        Impostos_Produtos.Pr_Aliquota_Ipi = retornarValorConsulta(Of Decimal)($"SELECT AL_IPI FROM TBL_MATERIAIS WHERE CD_MATERIAL = {Impostos_Produtos.Produto}", Decimal.Zero, False)
      Else
        ' Without a grid entry, all the rates come from BusarDadosImpostosProduto instead.
        BusarDadosImpostosProduto(Impostos_Produtos)
      End If
    Catch Ex As Exception
      Trata_Erros(Ex.Message & vbNewLine &
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Tries four sources in order: the company-specific product setting, the product record, the
  ''' product's subgroup, then the branch. After the first source, each step runs only while Cod_CME
  ''' is still not numeric. The first step runs even when Cod_CME is already numeric on entry and
  ''' may overwrite it. Nothing is searched when Produto is not numeric.
  ''' </summary>
  Private Sub Busca_Natureza_Impostos_Produtos(Impostos_Produtos As frm_Notas_Faturamento_Itens.Impostos_Produtos)
    Try

      st_Status.Text = "Aguarde... Buscando Natureza - Conforme Configurações."
      Application.DoEvents()

      Dim ComandoSQL As String
      ' Starts as "0", so the subgroup step queries subgroup 0 when the product step finds no row.
      Dim Codigo_Subgrupo As String = 0
      Dim Codigo_Produto As String = Impostos_Produtos.Produto

      Dim RecordAux As New ADODB.Recordset
      RecordAux.ActiveConnection = CnBanco
      ' A client-side cursor makes RecordCount report the real number of rows, which every step
      ' relies on; only the first row is ever read.
      RecordAux.CursorLocation = ADODB.CursorLocationEnum.adUseClient

      If IsNumeric(Codigo_Produto) Then ' Buscar por Produto (Natureza há Produto).
        With RecordAux
          ' RecordAux is reused by every step and has to be closed before it can be opened with
          ' the next query.
          If .State = ADODB.ObjectStateEnum.adStateOpen Then
            .Close()
          End If
          ComandoSQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS_CME_EMPRESA " &
                   "WHERE CD_MATERIAL = " & Codigo_Produto & " AND CD_EMPRESA = " & Codigo_Empresa
          Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                            0, RecordAux, ComandoSQL)
          ComandoSQL = String.Empty
          If .RecordCount > 0 Then
            If Impostos_Produtos.UF = Ds_UF_Filial Then
              If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                Impostos_Produtos.Cod_CME = .Fields("CD_CME_DUF").Value
                Impostos_Produtos.Ds_CME = .Fields("DS_CME_DUF").Value
              End If
            Else
              If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                Impostos_Produtos.Cod_CME = .Fields("CD_CME_FUF").Value
                Impostos_Produtos.Ds_CME = .Fields("DS_CME_FUF").Value
              End If
            End If
          End If
        End With
        If Not IsNumeric(Impostos_Produtos.Cod_CME) Then ' Se não encontrar por Natureza há Produto, buscar por Produto.
          With RecordAux
            If .State = ADODB.ObjectStateEnum.adStateOpen Then
              .Close()
            End If
            ComandoSQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF, CD_SUBGRUPO FROM DBO.SEL_MATERIAIS " &
                       "WHERE CD_MATERIAL = " & Codigo_Produto
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                            0, RecordAux, ComandoSQL)
            ComandoSQL = String.Empty
            If .RecordCount > 0 Then
              ' Captured here for the subgroup step. Appending "" turns a Null field into "",
              ' which Val later maps to 0.
              Codigo_Subgrupo = .Fields("CD_SUBGRUPO").Value & ""
              If Impostos_Produtos.UF = Ds_UF_Filial Then
                If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                  Impostos_Produtos.Cod_CME = .Fields("CD_CME_DUF").Value
                  Impostos_Produtos.Ds_CME = .Fields("DS_CME_DUF").Value
                End If
              Else
                If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                  Impostos_Produtos.Cod_CME = .Fields("CD_CME_FUF").Value
                  Impostos_Produtos.Ds_CME = .Fields("DS_CME_FUF").Value
                End If
              End If
            End If
          End With
        End If

        If Not IsNumeric(Impostos_Produtos.Cod_CME) Then ' Se não encontrar por Produto, buscar por Subgrupo.
          With RecordAux
            If .State = ADODB.ObjectStateEnum.adStateOpen Then
              .Close()
            End If
            ComandoSQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS_SUBGRUPO " &
                       "WHERE CD_SUBGRUPO = " & Val(Codigo_Subgrupo)
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordAux, ComandoSQL)
            ComandoSQL = String.Empty
            If .RecordCount > 0 Then
              If Impostos_Produtos.UF = Ds_UF_Filial Then
                If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                  Impostos_Produtos.Cod_CME = .Fields("CD_CME_DUF").Value
                  Impostos_Produtos.Ds_CME = .Fields("DS_CME_DUF").Value
                End If
              Else
                If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                  Impostos_Produtos.Cod_CME = .Fields("CD_CME_FUF").Value
                  Impostos_Produtos.Ds_CME = .Fields("DS_CME_FUF").Value
                End If
              End If
            End If
          End With
        End If

        If Not IsNumeric(Impostos_Produtos.Cod_CME) Then ' Se não encontar por Subgrupo, buscar por Filial da Empresa.
          With RecordAux
            If .State = ADODB.ObjectStateEnum.adStateOpen Then
              .Close()
            End If
            ' Codigo_Filial is the last resort; if this row has no numeric code either, Cod_CME
            ' keeps what it had on entry.
            ComandoSQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_EMPRESAS_FILIAIS " &
                       "WHERE CD_FILIAL = " & Codigo_Filial
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                            0, RecordAux, ComandoSQL)
            ComandoSQL = String.Empty
            If .RecordCount > 0 Then
              If Impostos_Produtos.UF = Ds_UF_Filial Then
                If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                  Impostos_Produtos.Cod_CME = .Fields("CD_CME_DUF").Value
                  Impostos_Produtos.Ds_CME = .Fields("DS_CME_DUF").Value
                End If
              Else
                If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                  Impostos_Produtos.Cod_CME = .Fields("CD_CME_FUF").Value
                  Impostos_Produtos.Ds_CME = .Fields("DS_CME_FUF").Value
                End If
              End If
            End If
          End With
        End If

      End If

      If RecordAux.State = ADODB.ObjectStateEnum.adStateOpen Then
        RecordAux.Close()
      End If
      RecordAux = Nothing

      ' Reached only without an exception; if a query fails, the status bar keeps the "Aguarde..."
      ' message.
      st_Status.Text = "Pronto."
      Application.DoEvents()

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine &
               "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
               Me.Name, Nothing)
    End Try
  End Sub

#End Region

#Region "Abertura de Pesquisa"

  ''' <summary>
  ''' Entering and leaving the field are handed to Procedures.ComFocus and Procedures.SemFocus, both
  ''' called with this control and 1.
  ''' </summary>
  Private Sub txt_Obra_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Obra.GotFocus
    Call Procedures.ComFocus(Me, txt_Obra, "Código do Obra.", 1)
  End Sub

  Private Sub txt_Obra_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Obra.LostFocus
    Call Procedures.SemFocus(Me, txt_Obra, 1)
  End Sub

  Private Sub txt_Obra_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Obra.KeyPress
    ' Each typed character is passed to Funcoes.Numeros by its character code and replaced by the
    ' code it returns, so any filtering happens there.
    e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

  Private Sub txt_Obra_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Obra.KeyDown
    Try
      ' The search key Cd_Campo_Pesq opens the same Obra search as the button.
      If e.KeyCode = Cd_Campo_Pesq Then

        btn_Obra_Click(sender, e)

      End If

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine &
               "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_Obra_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Obra.Validating
    Try

      ' Text equal to txt_DescCampo skips validation entirely and leaves the label and the error
      ' icon as they were.
      If txt_Obra.Text = txt_DescCampo Then

        Exit Sub

      ElseIf IsNumeric(txt_Obra.Text) Then

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
        Application.DoEvents()

        Dim CmdSql As String
        Dim Rst As New ADODB.Recordset
        Rst.ActiveConnection = CnBanco
        Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        CmdSql = "SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = " & txt_Obra.Text

        ' Retries the open for as long as Get_DeadLock returns True for the error, with no limit
        ' on attempts. If it gives up, Rst stays closed and reading RecordCount raises an error
        ' that the outer Catch reports.
        Do
          Try
            Rst.Open(CmdSql, System.Reflection.Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic,
                    ADODB.LockTypeEnum.adLockOptimistic, -1)
            Exit Do
          Catch ex As Exception
            If Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod().Name,
                      Me.Name, ex.Message) Then
              Continue Do
            End If
            Exit Do
          End Try
        Loop

        CmdSql = String.Empty

        ' With no matching row, e.Cancel keeps focus in the field, and lbl_Obra still shows the
        ' previous description.
        If Rst.RecordCount = 0 Then

          Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)

          e.Cancel = True

        Else
          lbl_Obra.Text = Rst.Fields("DS_OBRA").Value
          Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
        End If

        Rst.Close()
        Rst = Nothing

      Else

        ' Non-numeric text, including empty text, clears the description and the error without
        ' querying.
        lbl_Obra.Text = ""
        Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)

      End If

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine &
                  "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Also called from txt_Obra_KeyDown with key event arguments; the body uses neither sender nor
  ''' e.
  ''' </summary>
  Private Sub btn_Obra_Click(sender As Object, e As EventArgs) Handles btn_Obra.Click
    Try

      frm_Nome = Me.Name & "_Obras"
      Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)

    Catch ex As Exception
        Trata_Erros(ex.Message & vbNewLine &
                  "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

#End Region

  Private Sub btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Dois_Cad_Produto_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Dois_Cad_Produto.Click
    Atualizar_Valor_Unitario_Com_Base_Valor_Unitario_VendaDois_Cad_Produto()
  End Sub

  Private Sub btn_VerificarEstoque_Itens_NF_Click(sender As Object, e As EventArgs) Handles btn_VerificarEstoque_Itens_NF.Click
    Try
      Verifica_Estoque_Itens_NF()
    Catch ex As Exception
      ' Unlike the other handlers, this one reports errors with an empty form name instead of
      ' Me.Name.
      Trata_Erros(ex.Message & vbNewLine &
                  "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
    End Try
  End Sub

#Region "Desconto"

  ''' <summary>
  ''' Has no Try, so non-numeric text in txt_PrDesconto makes CDbl throw to the caller. Example:
  ''' user maximum 10, special discount 15, flag set. A discount of 12 is not above 15 and is
  ''' accepted at once. A discount of 18 falls through and, being above 10, triggers the
  ''' authorization prompt. With the flag clear, 12 also triggers it.
  ''' </summary>
  Public Sub Validar_Desconto_Maximo_Saidas_Usuario()

    Get_lbl_Desconto_Condicao_Especial()

    If X_Permitir_Desconto_Condicao_Especial_Superior_Usuario Then

      If Not Trim(lbl_Desconto_especial.Text) = "" Then
        ' And does not short-circuit, so txt_PrDesconto is converted even when the special
        ' discount is 0.
        If (CDbl(lbl_Desconto_especial.Text) > 0 And Not CDbl(txt_PrDesconto.Text) >
                                                       CDbl(lbl_Desconto_especial.Text)) Then

          Exit Sub

        End If
      End If

    End If

    ' Verifica se o usuário que está realizando a atividade tem desconto máximo permitido.
    If CDbl(Pr_Maximo_Desconto_Usuario) > 0 Then

      If CDbl(txt_PrDesconto.Text) > CDbl(Pr_Maximo_Desconto_Usuario) Then

        Dim Message_Login As String =
            "DESCONTO SUPERIOR AO PERMITIDO PARA O USUÁRIO ATUAL!" & vbNewLine & vbNewLine &
            "DESEJA AUTORIZAR CRÉDITO/VENDA?"

        If MsgBox(Message_Login, vbQuestion + vbYesNo,
                            My.Application.Info.Title) = vbYes Then

          frm_Chamou = Me.Name & "_Desconto_Maximo"
          ' X_Autorizou_Credito is read right after this call returns, and the error icon is set
          ' or cleared from it. Neither outcome changes the discount itself; only the error
          ' provider shows the result.
          Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

          If Not X_Autorizou_Credito Then

            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto,
                          "Percentual de Desconto Superior ao Permitido para o Usuário Atual.",
                          ErrorIconAlignment.MiddleLeft)

          Else
            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
          End If
          Exit Sub
        Else
          Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto,
                        "Percentual de Desconto Superior ao Permitido para o Usuário Atual.",
                        ErrorIconAlignment.MiddleLeft)
          Exit Sub
        End If

      End If

    End If
  End Sub

#End Region

End Class
