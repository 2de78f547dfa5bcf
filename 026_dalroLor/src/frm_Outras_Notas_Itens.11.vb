' Fills the tax fields of a note item from database lookups once a product and a CME code are
' entered, and switches those fields on or off to match. Get_Aliquota_ICMS and
' Get_Aliquota_Funrural each call their Bloqueia_ partner first, so enable states are set before
' any rate is filled in. Entity, note and branch keys are read from the parent frm_Outras_Notas
' form, and entity and branch codes pass through Formata_Codigo before going into SQL text.
' Lookups write st_Status and call Application.DoEvents so the status repaints before each
' blocking query. Each Sub catches exceptions in its body and passes them to Trata_Erros instead
' of raising them.
Imports ADODB

Partial Public Class frm_Outras_Notas_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decides only whether the ICMS and ICMS ST fields are editable, zeroing the ones that are
    ''' not; it fills no rate. The contributor test is a plain text match: only an NR_IE of exactly
    ''' "ISENTO" makes the entity a non-contributor, so "isento" or any other returned value counts
    ''' as a contributor.
    ''' </summary>
    Private Sub Bloqueia_Aliquota_ICMS()
        Try
            ' Guards the concatenation of the code into the CD_CME filter below; a blank or
            ' non-numeric CME leaves every field as it was.
            If Not IsNumeric(txt_CME.Text) Then Exit Sub

            Dim X_Contribuinte As Long = 0

            st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
            Application.DoEvents()
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Formata_Codigo(frm_Outras_Notas.txt_Entidade.Text), "", "") = "ISENTO" Then
                X_Contribuinte = 0
            Else
                X_Contribuinte = 1
            End If

            Dim X_Calcula_ICMS As Boolean = False

            st_Status.Text = "Aguarde... Verificando se Calcula ICMS."
            Application.DoEvents()
            If X_Contribuinte = 1 Then
                ' The CME row holds one flag per contributor status; this assignment converts the
                ' returned value to Boolean, so a value that cannot convert raises an exception
                ' handled by the Catch.
                X_Calcula_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")
            Else
                X_Calcula_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")
            End If

            ' A disabled field is also set to "0", so a rate typed earlier under another CME is
            ' not kept once the current CME turns ICMS off.
            If X_Calcula_ICMS = False Then
                txt_Aliquota_ICMS.Text = "0"
                txt_Aliquota_ICMS.Enabled = False
                lab_Aliquota_ICMS.Enabled = False
            Else
                txt_Aliquota_ICMS.Enabled = True
                lab_Aliquota_ICMS.Enabled = True
            End If

            st_Status.Text = "Aguarde... Verificando se Calcula ICMS ST."
            Application.DoEvents()
            ' ST is gated only by the CME flag X_SITTRIBUTARIA, not by contributor status, and the
            ' ST rate and margin fields are always switched together.
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_SITTRIBUTARIA", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "") = False Then
                txt_AliquotaICMS_ST.Text = "0"
                txt_AliquotaICMS_ST.Enabled = False
                lab_AliquotaICMS_ST.Enabled = False
                txt_PrMargem_ST.Text = "0"
                txt_PrMargem_ST.Enabled = False
                lab_PrMargem_ST.Enabled = False
            Else
                txt_AliquotaICMS_ST.Enabled = True
                lab_AliquotaICMS_ST.Enabled = True
                txt_PrMargem_ST.Enabled = True
                lab_PrMargem_ST.Enabled = True
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The method name is appended so Trata_Erros can show where the failure happened;
            ' nothing is rethrown, so the caller carries on as if this call had finished.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the ICMS rate and ST margin for the item. Order: Bloqueia_Aliquota_ICMS sets enable
    ''' states, the entity row gives contributor status and CD_TRIBUTACAO, the rate is chosen by
    ''' comparing entity and branch UF, the margin by the ST method settings, and the user
    ''' permission flags then override the enable states. Product and CME codes must both be
    ''' numeric, otherwise nothing changes.
    ''' </summary>
    Private Sub Get_Aliquota_ICMS()
        Try
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub
            If Not IsNumeric(txt_CME.Text) Then Exit Sub

            ' Runs first because the ST branch below only fills the margin and relies on this call
            ' to have enabled or zeroed the ST fields.
            Bloqueia_Aliquota_ICMS()

            Dim X_Contrinuinte As Long = 0
            Dim X_Inscricao As String = ""
            Dim SQL As String = ""
            Dim Rst As New ADODB.Recordset
            Dim X_Tributacao As Long

            st_Status.Text = "Aguarde... Pesquisando Dados da Entidade."
            Application.DoEvents()
            ' A client-side cursor makes RecordCount report the real row count, which the test
            ' below depends on.
            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            SQL = "SELECT NR_IE, CD_TRIBUTACAO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Formata_Codigo(frm_Outras_Notas.txt_Entidade.Text)
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
            SQL = String.Empty
            ' With no entity row the entity is treated as "ISENTO" and X_Tributacao keeps its
            ' default of 0, so the Simples margin branch below cannot be taken.
            If Rst.RecordCount > 0 Then
                X_Inscricao = Rst.Fields("NR_IE").Value
                X_Tributacao = Rst.Fields("CD_TRIBUTACAO").Value
            Else
                X_Inscricao = "ISENTO"
            End If
            Rst.Close()
            Rst = Nothing
            If X_Inscricao = "ISENTO" Then
                X_Contrinuinte = 0
            Else
                X_Contrinuinte = 1
            End If

            Dim X_Calcula_ICMS As Boolean = False

            st_Status.Text = "Aguarde... Verificando se Entidade é Contribuinte."
            Application.DoEvents()
            If X_Contrinuinte = 1 Then
                X_Calcula_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")
            Else
                X_Calcula_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")
            End If

            If X_Calcula_ICMS = False Then
                txt_Aliquota_ICMS.Enabled = False
                lab_Aliquota_ICMS.Enabled = False
                txt_Aliquota_ICMS.Text = 0
            Else
                txt_Aliquota_ICMS.Enabled = True
                lab_Aliquota_ICMS.Enabled = True
                ' Same UF: each lookup fills the rate only if the previous one left it empty or
                ' zero, in the order state table, material, branch UF of the note. For example a
                ' state rate of "0" and a material rate of "12" ends at 12, and the branch lookup
                ' is skipped.
                If Ds_UF_Entidade = Ds_UF_Filial Then
                    txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "TBL_ENDERECO_ESTADOS", String.Format("DS_UF = '{0}'", Ds_UF_Entidade), "", "")
                    st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Material."
                    Application.DoEvents()
                    ' OrElse short-circuits so an empty text is never compared with 0; the
                    ' comparison converts the text to a number, so any text that reads as zero
                    ' counts as missing.
                    If String.IsNullOrEmpty(txt_Aliquota_ICMS.Text) OrElse txt_Aliquota_ICMS.Text = 0 Then
                        txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                    End If

                    st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                    Application.DoEvents()
                    If String.IsNullOrEmpty(txt_Aliquota_ICMS.Text) OrElse txt_Aliquota_ICMS.Text = 0 Then
                        txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_NOTA_EMITIDA", "CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text, "", "")
                    End If

                    ' Runs after the fallback chain and replaces its result whenever it returns a
                    ' numeric value; a non-numeric result keeps the chained rate.
                    Dim X_AL_CME As String = Get_ICMS_Detalhamento_Empresa_Filial(txt_Produto.Text)
                    If IsNumeric(X_AL_CME) Then
                        txt_Aliquota_ICMS.Text = X_AL_CME
                    End If
                Else
                    st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                    Application.DoEvents()
                    ' Different UF: a contributor gets AL_ICMS_FORA and a non-contributor
                    ' AL_ICMS_DENTRO, both from the entity's UF as found through the note code.
                    If X_Contrinuinte = 1 Then
                        txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_ENTIDADE_NOTA_EMITIDA", "CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text, "", "")
                    Else
                        txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_ENTIDADE_NOTA_EMITIDA", "CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text, "", "")
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Verificando se Calcula ICMS ST."
            Application.DoEvents()
            ' When ST applies, this branch only fills txt_PrMargem_ST; the ST rate text is left as
            ' it was.
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_SITTRIBUTARIA", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "") = False Then
                txt_AliquotaICMS_ST.Enabled = False
                lab_AliquotaICMS_ST.Enabled = False
                txt_AliquotaICMS_ST.Text = 0
                txt_PrMargem_ST.Enabled = False
                lab_PrMargem_ST.Enabled = False
                txt_PrMargem_ST.Text = 0
            Else
                ' With method 1 the margin comes from TBL_MATERIAIS, and both values of
                ' Nr_Metodo_Calculo_ST_Base run the same lookups: the Simples column only when
                ' CD_TRIBUTACAO is 4 and the entity is in the branch's UF, otherwise the normal
                ' column. For example CD_TRIBUTACAO 4 with an entity in another UF reads
                ' NR_MARGEM_SITUACAO_TRIBUTARIA.
                If Nr_Metodo_Calculo_ST = 1 Then
                    If Nr_Metodo_Calculo_ST_Base = 1 Then
                        If X_Tributacao = 4 Then
                            If Ds_UF_Entidade = Ds_UF_Filial Then
                                st_Status.Text = "Aguarde... Pesquisando Margem ST Simples."
                                Application.DoEvents()
                                txt_PrMargem_ST.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                            Else
                                st_Status.Text = "Aguarde... Pesquisando Margem ST Normal."
                                Application.DoEvents()
                                txt_PrMargem_ST.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                            End If
                        Else
                            st_Status.Text = "Aguarde... Pesquisando Margem ST Normal."
                            Application.DoEvents()
                            txt_PrMargem_ST.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")

                        End If
                    Else
                        If X_Tributacao = 4 Then
                            If Ds_UF_Entidade = Ds_UF_Filial Then
                                st_Status.Text = "Aguarde... Pesquisando Margem ST Simples."
                                Application.DoEvents()
                                txt_PrMargem_ST.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                            Else
                                st_Status.Text = "Aguarde... Pesquisando Margem ST Normal."
                                Application.DoEvents()
                                txt_PrMargem_ST.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                            End If
                        Else
                            st_Status.Text = "Aguarde... Pesquisando Margem ST Normal."
                            Application.DoEvents()
                            txt_PrMargem_ST.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                        End If
                    End If
                Else
                    ' Any other method reads a per-state margin, filtered by both the material and
                    ' the entity's UF.
                    st_Status.Text = "Aguarde... Pesquisando Margem ST Normal."
                    Application.DoEvents()
                    txt_PrMargem_ST.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "SEL_MATERIAIS_MARGEM_ST_ESTADOS", "CD_MATERIAL = " & txt_Produto.Text & " And DS_UF = '" & Ds_UF_Entidade & "'", "", "")

                End If

            End If
            ' Runs after every rate and margin text is set, so it sees the final values.
            Formata_Campos()

            ' Runs last and overrides the enable state chosen from the CME flags: with
            ' X_Altera_ICMS True the ICMS and ST rate fields become editable even if the CME
            ' disabled them, and with it False they are locked even if the CME enabled them.
            ' txt_PrMargem_ST is not touched here. When Codigo_Usuario is 0 the CME-based state
            ' stands.
            If Codigo_Usuario <> 0 Then
                If X_Altera_CME = True Then
                    lkb_CME.Enabled = True
                Else
                    lkb_CME.Enabled = False
                End If
                If X_Altera_CME = True Then
                    txt_CME.Enabled = True
                Else
                    txt_CME.Enabled = False
                End If
                If X_Altera_CME = True Then
                    btn_CME.Enabled = True
                Else
                    btn_CME.Enabled = False
                End If

                If X_Altera_ICMS = True Then
                    txt_Aliquota_ICMS.Enabled = True
                Else
                    txt_Aliquota_ICMS.Enabled = False
                End If
                If X_Altera_ICMS = True Then
                    lab_Aliquota_ICMS.Enabled = True
                Else
                    lab_Aliquota_ICMS.Enabled = False
                End If

                If X_Altera_ICMS = True Then
                    txt_AliquotaICMS_ST.Enabled = True
                Else
                    txt_AliquotaICMS_ST.Enabled = False
                End If
                If X_Altera_ICMS = True Then
                    lab_AliquotaICMS_ST.Enabled = True
                Else
                    lab_AliquotaICMS_ST.Enabled = False
                End If
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the Funrural rate: a positive rate stored on the entity wins, otherwise the company's
    ''' default from TBL_IMPOSTOS is used. The CME must be numeric or nothing changes.
    ''' </summary>
    Private Sub Get_Aliquota_Funrural()
        Try
            If Not IsNumeric(txt_CME.Text) Then Exit Sub

            ' This call sets only the enable state of the Funrural and Senar fields; the
            ' X_FUNRURAL value that decides the rate is read again just below.
            Bloqueia_Aliquota_Funrural()

            Dim X_Calcula_Funrural As Boolean
            st_Status.Text = "Aguarde... Pesquisando se Calculo Funrural."
            Application.DoEvents()
            X_Calcula_Funrural = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_FUNRURAL", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")

            '---------------[ Busca a aliquota de funrural, cpf/cnpj na entidade ]-----------------------------------
            st_Status.Text = "Aguarde... Pesquisando Dados Funrural Entidade."
            Application.DoEvents()

            Dim X_CPFCNPJ As String = ""
            ' Starts at "0" so a missing entity row falls through to the company default below.
            Dim X_Aliquota_Funrural_Entidade As String = "0"

            Dim Rst As New ADODB.Recordset
            Dim SQL As String = String.Empty
            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            SQL = "SELECT NR_CPFCNPJ, AL_FUNRURAL FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Formata_Codigo(frm_Outras_Notas.txt_Entidade.Text)
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
            SQL = String.Empty
            If Rst.RecordCount > 0 Then
                X_CPFCNPJ = Rst.Fields("NR_CPFCNPJ").Value
                X_Aliquota_Funrural_Entidade = Rst.Fields("AL_FUNRURAL").Value
            End If
            Rst.Close()
            Rst = Nothing


            st_Status.Text = "Aguarde... Pesquisando Aliquota de Funrural."
            Application.DoEvents()
            ' When the CME does not calculate Funrural, both Funrural and Senar are zeroed; when
            ' it does, txtAliquotaSenar is left as it was.
            If X_Calcula_Funrural = False Then
                txt_AliquotaFunrural.Text = 0
                txtAliquotaSenar.Text = 0
            Else
                ' The text rate is compared as a number: for example an entity AL_FUNRURAL of 2 is
                ' copied as is, while 0 falls back to the company table.
                If X_Aliquota_Funrural_Entidade <= 0 Then
                    ' Only a CPF/CNPJ text of exactly 18 characters selects the PJ column; any
                    ' other length, including the empty text left when the entity row is missing,
                    ' uses AL_FUNRURAL.
                    If Len(X_CPFCNPJ) = 18 Then
                        txt_AliquotaFunrural.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_FUNRURAL_PJ", "TBL_IMPOSTOS", "CD_EMPRESA = " & Codigo_Empresa, "", "")
                    Else
                        txt_AliquotaFunrural.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_FUNRURAL", "TBL_IMPOSTOS", "CD_EMPRESA = " & Codigo_Empresa, "", "")
                    End If
                Else
                    txt_AliquotaFunrural.Text = X_Aliquota_Funrural_Entidade
                End If
            End If

            Formata_Campos()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enables or disables the Funrural and Senar fields together from the CME's X_FUNRURAL flag;
    ''' unlike Bloqueia_Aliquota_ICMS it does not zero their values.
    ''' </summary>
    Private Sub Bloqueia_Aliquota_Funrural()
        Try
            If Not IsNumeric(txt_CME.Text) Then Exit Sub
            If String.IsNullOrEmpty(txt_CME.Text) Then Exit Sub

            st_Status.Text = "Aguarde... Pesquisando se Calculo Funrural."
            Application.DoEvents()
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_FUNRURAL", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "") = False Then
                txt_AliquotaFunrural.Enabled = False
                lab_AliquotaFunrural.Enabled = False
                txtAliquotaSenar.Enabled = False
                labAliquotaSenar.Enabled = False
            Else
                txt_AliquotaFunrural.Enabled = True
                lab_AliquotaFunrural.Enabled = True
                txtAliquotaSenar.Enabled = True
                labAliquotaSenar.Enabled = True
            End If

            Formata_Campos()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the ICMS reduction percentage from the product type and the destination UF. The field
    ''' is overwritten only when a reduction row exists for that type and UF; otherwise
    ''' txt_PrReducao keeps its previous value, and a non-numeric CD_TIPO skips the lookup entirely.
    ''' </summary>
    Private Sub Get_Reducao_ICMS()
        Try
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub

            Dim CD_TIPO As String

            st_Status.Text = "Aguarde... Buscando Tipo do Produto."
            Application.DoEvents()
            CD_TIPO = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_TIPO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")

            st_Status.Text = "Aguarde... Buscando UF do Cliente."
            Application.DoEvents()
            Dim X_UF As String = ""
            ' Index 1 of the parent's destination combo uses the branch's UF; any other index uses
            ' the UF of the note's entity.
            If frm_Outras_Notas.cmb_Nr_Destino_Operacao.SelectedIndex = 1 Then
                X_UF = Ds_UF_Filial
            Else
                X_UF = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_UF", "SEL_PESQUISA_UF_ENTIDADE_NOTA_EMITIDA", "CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text, "", "")
            End If

            If IsNumeric(CD_TIPO) Then
                st_Status.Text = "Aguarde... Verificando se Configuração de Redução de ICMS."
                Application.DoEvents()
                ' Counting first means the reduction field is written only when a matching type
                ' and UF row exists.
                Dim qt_reducao As Long = Busca_Count("TBL_MATERIAIS_TIPOS_ALIQUOTAS_REDUCAO", "CD_TIPO = " & CD_TIPO & " AND DS_UF = '" & X_UF & "'")
                If qt_reducao > 0 Then
                    st_Status.Text = "Aguarde... Buscando Redução de Icms."
                    Application.DoEvents()
                    txt_PrReducao.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_RED_ICMS", "TBL_MATERIAIS_TIPOS_ALIQUOTAS_REDUCAO", "CD_TIPO = " & CD_TIPO & " AND DS_UF = '" & X_UF & "'", "", "")
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the product's FCI number for the note's branch and the current company, leaving the
    ''' field empty when there is no row or NR_FCI is null. The status text is set before the Try
    ''' and is not reset to "Pronto." here.
    ''' </summary>
    Private Sub Get_NroFCI()
        st_Status.Text = "Aguarde... Pesquisando Número FCI do Produto."
        Application.DoEvents()
        Try
            Dim Rst As New Recordset
            Dim SQL As String = String.Empty

            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Branch and product codes pass through Formata_Codigo, so a non-integer text raises a
            ' parse exception that the Catch reports.
            SQL = "SELECT NR_FCI FROM DBO.TBL_MATERIAIS_FCI WHERE CD_FILIAL = " & Formata_Codigo(frm_Outras_Notas.ed_Filial.Text) & " AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_MATERIAL = " & Formata_Codigo(txt_Produto.Text)
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
            SQL = String.Empty
            If Rst.RecordCount > 0 Then
                ' Checked because a null NR_FCI would not convert to the String that the Text
                ' property takes.
                If Not IsDBNull(Rst.Fields("NR_FCI").Value) Then
                    txt_NrFCI.Text = Rst.Fields("NR_FCI").Value
                Else
                    txt_NrFCI.Text = ""
                End If
            Else
                txt_NrFCI.Text = ""
            End If
            Rst.Close()
            Rst = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a code typed as text into a plain integer string for SQL filters, independent of the
    ''' user's culture. Leading and trailing blanks and a leading sign are accepted: " 0042 " gives
    ''' "42" and "-7" gives "-7". Empty text, decimals such as "12.5", thousands separators or
    ''' values beyond the Long range raise FormatException or OverflowException, which reach the
    ''' caller's Catch.
    ''' </summary>
    Private Function Formata_Codigo(ByVal Valor As String) As String
        Return Long.Parse(Valor, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
