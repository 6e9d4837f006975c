' Assigns a material to the entity in ENTIDADE from the piece description in a Pecas object,
' within the open MAIN_TRANS transaction. It moves the entity to a layer named from its current
' layer and the piece's Ch and Rota values, creating that layer if needed. It stores the piece's
' hardware list as FERRAGENS XData, and for block references it writes the piece's dimensions to
' attributes and, for pieces that are neither doors nor tamburato/sarrafo, to scale factors. It
' finishes by handing everything to AplicaMatUpdateHandle. ENTIDADE, MAIN_TRANS and db must be set
' before the call.
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.ApplicationServices
Imports System.Runtime.InteropServices
Namespace Orcamento.Quarovia
Partial Public Class FrmAplicaMat
    Inherits System.Windows.Forms.Form


#Region "Codigo Secundario"
    ''' <summary>
    ''' Ptemp supplies the material code (Ch), rotation flag (Rota), orientation (Tipo), dimensions
    ''' and hardware; Modu is stored in the Modulo field and passed on at the end.
    ''' </summary>
    Private Sub SetMatHandle(ByVal Modu As String, ByVal Ptemp As Pecas)
        Dim flagNao As Boolean = True

        Modulo = Modu
        ' rb0 keeps the XData as it was before any change, and the FERRAGENS check below reads it;
        ' contlayer holds the "$"-separated parts of the current layer name.
        rb0 = ENTIDADE.XData
        contlayer = ENTIDADE.Layer.Split("$")

        flagPorta = False
        Dim flagtambu As Boolean = False
        ' Door, flap and drawer codes set flagPorta, which decides both the layer name format and
        ' whether the block is rescaled; tamburato and sarrafo set flagtambu, which also blocks
        ' rescaling.
        Select Case Ptemp.Codigo
            Case "ptabrir", "ptabrir_sd", "ptabrir_se", "ptabrir_id", "ptabrir_ie", "ptabrir_td", "ptabrir_te", "ptabrirrace", "ptabrirracd"
                flagPorta = True
            Case "ptbasc", "ptbasc_ss", "ptbasc_si", "ptbasc_is", "ptbasc_ii", "ptbasc_id", "ptbasc_sd", "ptbasc_se", "ptbasc_te", "ptbasc_td"
                flagPorta = True
            Case "ptintinf", "ptintinf_id", "ptintinf_ie"
                flagPorta = True
            Case "ptextinf", "ptextinf_id", "ptextinf_ie"
                flagPorta = True
            Case "ptintsup", "ptintsup_sd", "ptintsup_se"
                flagPorta = True
            Case "ptextsup", "ptextsup_sd", "ptextsup_se"
                flagPorta = True
            Case "ptinttot", "ptinttot_td", "ptinttot_te"
                flagPorta = True
            Case "ptexttot", "ptexttot_td", "ptexttot_te"
                flagPorta = True
            Case "gaveta"
                flagPorta = True
            Case "tamburato", "sarrafo"
                flagtambu = True
                flagPorta = False
            Case Else
                flagPorta = False
        End Select

        If flagPorta = True Then
            Dim LayerTbl2 As LayerTable
            LayerTbl2 = MAIN_TRANS.GetObject(db.LayerTableId, OpenMode.ForRead)
            Dim ConfirmaLayer As String = ""
            ' Door layers keep the first two segments of the current layer. For example, layer
            ' "A$B$X" with Ch " M18 " and Rota 1 gives "A$B$M18H"; a layer with no "$" gives
            ' "A$$M18H".
            ConfirmaLayer = contlayer(0) & "$" & If(contlayer.Count > 1, contlayer(1), "") & "$" & Trim(Ptemp.Ch) & If(Ptemp.Rota = 1, "H", "")
            If LayerTbl2.Has(ConfirmaLayer) = False Then
                Dim ltr As LayerTableRecord = New LayerTableRecord
                ' The layer table was opened for read, so it must be upgraded before Add.
                If Not LayerTbl2.IsWriteEnabled Then LayerTbl2.UpgradeOpen()
                ltr.Name = contlayer(0) & "$" & If(contlayer.Count > 1, contlayer(1), "") & "$" & Trim(Ptemp.Ch) & If(Ptemp.Rota = 1, "H", "")
                ' The new layer takes the entity's current colour, and it must be added to the
                ' transaction or it is not committed with it.
                ltr.Color = ENTIDADE.Color
                LayerTbl2.Add(ltr)
                MAIN_TRANS.AddNewlyCreatedDBObject(ltr, True)
                ENTIDADE.Layer = ltr.Name
            Else
                ENTIDADE.Layer = contlayer(0) & "$" & If(contlayer.Count > 1, contlayer(1), "") & "$" & Trim(Ptemp.Ch) & If(Ptemp.Rota = 1, "H", "")

            End If
        Else
            Dim LayerTbl2 As LayerTable
            LayerTbl2 = MAIN_TRANS.GetObject(db.LayerTableId, OpenMode.ForRead)
            Dim ConfirmaLayer As String = ""
            ' Layers for pieces that are not doors keep only the first segment: "A$B$X" with Ch
            ' "M18" and Rota 0 gives "A$M18".
            ConfirmaLayer = contlayer(0) & "$" & Trim(Ptemp.Ch) & If(Ptemp.Rota = 1, "H", "")
            If LayerTbl2.Has(ConfirmaLayer) = False Then
                Dim ltr As LayerTableRecord = New LayerTableRecord
                If Not LayerTbl2.IsWriteEnabled Then LayerTbl2.UpgradeOpen()
                ltr.Name = contlayer(0) & "$" & Trim(Ptemp.Ch) & If(Ptemp.Rota = 1, "H", "")
                ltr.Color = ENTIDADE.Color
                LayerTbl2.Add(ltr)
                MAIN_TRANS.AddNewlyCreatedDBObject(ltr, True)

                ENTIDADE.Layer = ltr.Name
            Else
                ENTIDADE.Layer = contlayer(0) & "$" & Trim(Ptemp.Ch) & If(Ptemp.Rota = 1, "H", "")
            End If
        End If

        ' With no hardware the XData is left untouched. Otherwise each item becomes twelve
        ' ";"-separated fields, with linefeeds stripped from Codigo and a fixed 0 as the fifth
        ' field, and items are joined with "|".
        If Ptemp.ListaFerragens.Count > 0 Then
            StrFerragens = ""
            For i = 0 To Ptemp.ListaFerragens.Count - 1 Step 1
                If i = 0 Then
                    StrFerragens = StrFerragens & Ptemp.ListaFerragens(i).Codigo.Replace(vbLf, "") & ";" & Ptemp.ListaFerragens(i).Descicao & ";" & Ptemp.ListaFerragens(i).Valor & ";" & Ptemp.ListaFerragens(i).Quant & ";" & 0 & ";" & Ptemp.ListaFerragens(i).TipoFix & ";" & Ptemp.ListaFerragens(i).Dist1 & ";" & Ptemp.ListaFerragens(i).Dist2 & ";" & Ptemp.ListaFerragens(i).Dist3 & ";" & Ptemp.ListaFerragens(i).Invert & ";" & Ptemp.ListaFerragens(i).Diam & ";" & Ptemp.ListaFerragens(i).Prof
                Else
                    StrFerragens = StrFerragens & "|" & Ptemp.ListaFerragens(i).Codigo.Replace(vbLf, "") & ";" & Ptemp.ListaFerragens(i).Descicao & ";" & Ptemp.ListaFerragens(i).Valor & ";" & Ptemp.ListaFerragens(i).Quant & ";" & 0 & ";" & Ptemp.ListaFerragens(i).TipoFix & ";" & Ptemp.ListaFerragens(i).Dist1 & ";" & Ptemp.ListaFerragens(i).Dist2 & ";" & Ptemp.ListaFerragens(i).Dist3 & ";" & Ptemp.ListaFerragens(i).Invert & ";" & Ptemp.ListaFerragens(i).Diam & ";" & Ptemp.ListaFerragens(i).Prof
                End If
            Next
            ' A FERRAGENS entry already in the original XData is replaced with the new string, and
            ' flagFerr is set so the registration below is skipped.
            If rb0 IsNot Nothing AndAlso rb0.ToString.Contains("FERRAGENS") Then
                Dim SubStr As String = rb0.ToString.Substring(rb0.ToString.IndexOf("(1001,FERRAGENS)(1000,") + "(1001,FERRAGENS)(1000,".Length)
                Dim varRemoved As String = SubStr.Substring(0, SubStr.IndexOf(")"))

                flagFerr = True

                rb3 = New ResultBuffer(New TypedValue(1001, "FERRAGENS"), New TypedValue(1000, StrFerragens))
                ENTIDADE.XData = rb3

            End If
            ' flagFerr is a field and is not reset in this method, so this branch runs only while
            ' it is still False. The FERRAGENS application is registered before its XData is
            ' written.
            If flagFerr = False Then
                AddRegAppTableRecord("FERRAGENS")
                rb3 = New ResultBuffer(New TypedValue(1001, "FERRAGENS"), New TypedValue(1000, StrFerragens))
                ENTIDADE.XData = rb3
            End If
        End If

        ' Solid3d entities get only the layer and XData changes above.
        If TypeOf ENTIDADE Is Solid3d Then
        ElseIf TypeOf ENTIDADE Is BlockReference Then
            blkref = ENTIDADE
            bName = blkref.Name
            attCol = blkref.AttributeCollection
            For Each attid In attCol
                ' DoEvents keeps the form responsive while attributes are processed one by one.
                System.Windows.Forms.Application.DoEvents()
                Dim AttRef As AttributeReference = MAIN_TRANS.GetObject(attid, OpenMode.ForWrite)
                Dim attDef As AttributeDefinition = New AttributeDefinition

                ' Tags are compared exactly, so only all-upper or all-lower spellings match. The
                ' CODIGO value is kept in CodPeca.
                If AttRef.Tag = "CODIGO" Or AttRef.Tag = "codigo" Then
                    CodPeca = AttRef.TextString
                End If
                ' Tipo selects which piece dimension goes to each attribute. Tipo 0 writes Base,
                ' Esp and Altura to width, height and depth. Tipo 1 writes Esp, Altura and Base.
                ' Tipo 2 writes Base, Altura and Esp. Any other Tipo leaves the attributes
                ' unchanged. La, Al and Pr keep the values written.
                Select Case Ptemp.Tipo
                    Case 0
                        If AttRef.Tag = "LARGURA" Or AttRef.Tag = "largura" Then
                            AttRef.TextString = Ptemp.Base
                            La = Ptemp.Base
                        End If
                        If AttRef.Tag = "ALTURA" Or AttRef.Tag = "altura" Then
                            AttRef.TextString = Ptemp.Esp
                            Al = Ptemp.Esp
                        End If
                        If AttRef.Tag = "PROFUNDIDADE" Or AttRef.Tag = "profundidade" Then
                            AttRef.TextString = Ptemp.Altura
                            Pr = Ptemp.Altura
                        End If
                    Case 1
                        If AttRef.Tag = "LARGURA" Or AttRef.Tag = "largura" Then
                            AttRef.TextString = Ptemp.Esp
                            La = Ptemp.Esp
                        End If
                        If AttRef.Tag = "ALTURA" Or AttRef.Tag = "altura" Then
                            AttRef.TextString = Ptemp.Altura
                            Al = Ptemp.Altura
                        End If
                        If AttRef.Tag = "PROFUNDIDADE" Or AttRef.Tag = "profundidade" Then
                            AttRef.TextString = Ptemp.Base
                            Pr = Ptemp.Base
                        End If
                    Case 2
                        If AttRef.Tag = "LARGURA" Or AttRef.Tag = "largura" Then
                            AttRef.TextString = Ptemp.Base
                            La = Ptemp.Base
                        End If
                        If AttRef.Tag = "ALTURA" Or AttRef.Tag = "altura" Then
                            AttRef.TextString = Ptemp.Altura
                            Al = Ptemp.Altura
                        End If
                        If AttRef.Tag = "PROFUNDIDADE" Or AttRef.Tag = "profundidade" Then
                            AttRef.TextString = Ptemp.Esp
                            Pr = Ptemp.Esp
                        End If
                End Select
            Next
            ' flagNao is always True, so this test passes only for pieces that are not doors.
            If flagPorta <> flagNao Then
                If flagPorta = False And flagtambu = False Then
                    Dim esp1 As Single = Ptemp.Base - If(Ptemp.Codigo = "tamburato", 1, 0)
                    Dim esp2 As Single = Ptemp.Altura - If(Ptemp.Codigo = "tamburato", 1, 0)
                    ' The thickness Esp goes on the Z, X or Y axis for Tipo 0, 1 or 2. For
                    ' example, Base 600, Altura 400 and Esp 18 with Tipo 1 give scale (18, 600,
                    ' 400).
                    Select Case Ptemp.Tipo
                        Case 0

                            blkref.ScaleFactors = New Scale3d(esp1, esp2, Ptemp.Esp)
                        Case 1
                            blkref.ScaleFactors = New Scale3d(Ptemp.Esp, esp1, esp2)
                        Case 2
                            blkref.ScaleFactors = New Scale3d(esp1, Ptemp.Esp, esp2)
                    End Select
                    ' If InsertBlk returns False, the method returns before AplicaMatUpdateHandle
                    ' runs.
                    If Not InsertBlk() Then Exit Sub
                End If
            End If
        End If

        ' Rota = 1 is passed as True, matching the "H" suffix added to the layer name.
        AplicaMatUpdateHandle(Modulo, Ptemp, db, MAIN_TRANS, ENTIDADE, If(Ptemp.Rota = 1, True, False))

    End Sub

#End Region

End Class
End Namespace
