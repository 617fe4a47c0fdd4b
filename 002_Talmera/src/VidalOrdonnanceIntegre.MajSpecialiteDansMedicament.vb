' Fills a BBasFrmOrdonnance.TypeMedicament record in place from the DAO medication database
' db_med, keyed by the record's six-character CodeSpecialiteGlobal. The single method opens db_med
' when needed and reads the specialty's t4b row. It then runs a fixed chain of lookups: products
' and their substances, generic-name label, form and dosage, interaction classes, standard dosages
' with their limits and routes, vigilance, routes, excipients and allergy classes, plus extra
' generic-group, referent, SMR and section data when IdType asks for it. The generic-name label
' and flag, SEMP class and UCD price may be recomputed along the way; any that differ from the
' stored row are queued with SqlAjout after SqlInit and written back to t4b by one SqlUpdate at
' the end. Option Compare Text makes every string equality and Select Case test below
' case-insensitive, including the reserved-code checks and the single-letter descriptor codes.
Option Compare Text

Partial Friend Class VidalOrdonnanceIntegre
	Implements Talmera.Vidal_interface


    ''' <summary>
    ''' Returns True when the record was filled or the code is a placeholder, and False on an
    ''' unexpected code or a trapped runtime error. Medicament is overwritten field by field, so
    ''' fields that a given path does not touch keep whatever values the caller passed in. IdType is
    ''' read as bit flags: &amp;H8 forces the generic-name label to be recomputed, &amp;H4 forces
    ''' the SEMP class and UCD price to be recomputed, and &amp;H2 loads the extended generic,
    ''' referent, SMR, qualifier and section data. The default of 0 sets none of these.
    ''' </summary>
    Public Function MajSpecialiteDansMedicament(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef IdType As Short = 0) As Boolean Implements Vidal_interface.MajSpecialiteDansMedicament
        Dim i_iBoucleProduit As Short
        ' Both counters are reused by many unrelated loops further down (posologies, routes,
        ' substances, allergy classes, SMR rows), not only for interaction classes and sections.
        Dim _i_BoucleClasseInteraction, _i_BoucleSection As Short
        Dim bNouvelleSection As Boolean
        Dim k_bChangement As Boolean
        ' Despite its name, this is a scratch recordset for the one-row t2A and t24 label lookups
        ' made inside the dosage-limit loop.
        Dim k_bFaitUppercasePremiereLettre As DAO.Recordset
        ' rs_direct either points at the same object as rs or holds the separate DCI row; the
        ' cleanup at the end depends on telling these two cases apart.
        Dim j_rsLibelleDCI, j_rsRegroupement, j_rsSmr, j_rs, rs_direct, rs_indirect As DAO.Recordset
        ' Starts as Nothing so the final cleanup can tell whether a main recordset was ever
        ' opened.
        Dim rs As DAO.Recordset = Nothing
        Dim strReq As String
        ' strDDMaj is reused for two different things: first a t4b code found through t3f, then a
        ' date string taken from t45.
        Dim strHttp, strDDMaj As String
        ' Reshaped later to (row count, 1) once the number of link rows is known.
        Dim v(0, 0) As String

        ' Set before anything else so that every Exit Function path, including the error handler,
        ' returns False.
        MajSpecialiteDansMedicament = False
        ' With FlgDev set, no handler is installed, so a runtime error surfaces at the faulting
        ' statement; otherwise control jumps to ErreurFonction.
        If FlgDev Then
        Else
            On Error GoTo ErreurFonction
        End If

        ' db_med is opened on first use and then kept for later calls, so every query below
        ' assumes it is open.
        If IsNothing_Renamed(db_med) Then
            Teleservices.BaseUtil.OuvertureBase(db_med, NomCompletBaseMed, False, False, False, "")
        End If

        ' These two lists are emptied on every call, including the placeholder-code paths that
        ' return early without any lookup.
        Medicament.Nbk = 0
        Array.Clear(Medicament.k, 0, Medicament.k.Length)

        Medicament.NbUniteQuantite = 0
        Erase Medicament.UniteQuantite

        ' Only a six-character code other than the three reserved values is looked up. For
        ' example, "000000" skips this block and returns True below, a one-character code also
        ' returns True, while "000001" or a five-character code falls to the final Else, is
        ' reported and returns False.
        If Len(Medicament.CodeSpecialiteGlobal) = 6 And Medicament.CodeSpecialiteGlobal <> "000000" And Medicament.CodeSpecialiteGlobal <> "000001" And Medicament.CodeSpecialiteGlobal <> "000002" Then
            ' SqlInit starts an empty list of pending column changes that SqlAjout fills in;
            ' k_bChangement records whether the SqlUpdate at the end needs to run at all.
            SqlInit()
            k_bChangement = False

            ' This first read of the main row is only used for the f7 diagnostic below; it is
            ' closed and reopened with a join before the detail block.
            rs = SqlSelect(db_med, "t4b", "t4b.f0 = '" & Medicament.CodeSpecialiteGlobal & "'", "", "", "", "", 0, False)
            ' Fills Medicament.CodeSpecialiteGlobalSiDci and returns the DCI flag. Later code
            ' reads index 1 of that array when the flag is set and index 0 otherwise.
            Medicament.FlgSpecialiteDCI = CalculCodeProduitGlobalSiDci(Medicament.CodeSpecialiteGlobal, Medicament.CodeSpecialiteGlobalSiDci)

            ' The t00 row supplying regroupement, unit count, unit and narcotic flag is read only
            ' for TypeBase 4.
            If Medicament.TypeBase = 4 Then
                If Medicament.FlgSpecialiteDCI = True Then
                    j_rsLibelleDCI = SqlSelect(db_med, "t00", "t00.f0 = '" & Medicament.CodeSpecialiteGlobalSiDci(1) & "'", "", "", "", "", 0, False)
                    ' StopDev reports the missing row but execution continues; the RecordCount
                    ' check below then skips the copy.
                    If j_rsLibelleDCI.RecordCount = 0 Then
                        StopDev("Produit DCI : CodeProduitGobal " & Medicament.CodeSpecialiteGlobalSiDci(1) & " n'existe pas dans T00 - " & Medicament.LibelleMed)
                    End If
                Else
                    j_rsLibelleDCI = SqlSelect(db_med, "t00", "t00.f0 = '" & Medicament.CodeSpecialiteGlobal & "'", "", "", "", "", 0, False)
                    If j_rsLibelleDCI.RecordCount = 0 Then
                        ' A missing t00 row is only reported when f7 is non-empty, does not start
                        ' with "4" and is not exactly "1". For example, f7 = "42" stays silent
                        ' while f7 = "3" is reported.
                        If Len(rs.Fields("f7").Value) > 0 Then
                            If Not Left(rs.Fields("f7").Value, 1) = "4" And (rs.Fields("f7").Value <> "1") Then
                                StopDev("CodeProduitGobal " & Medicament.CodeSpecialiteGlobalSiDci(0) & " n'existe pas dans T00 - " + rs.Fields("f2").Value + "   " + CStr(rs.Fields("f7").Value))
                            End If
                        End If
                    End If
                End If

                ' Copies the regroupement code, the count of dose units and the dose-unit record
                ' from the t00 row.
                If j_rsLibelleDCI.RecordCount > 0 Then
                    Medicament.CodeRegroupement = j_rsLibelleDCI.Fields("f1").Value
                    Medicament.NbUnitePrise = RemplaceNull(j_rsLibelleDCI.Fields("f8").Value, 0)
                    Medicament.UnitePrise = LectureUniteParNum(j_rsLibelleDCI.Fields("f7").Value) ' Nom de l'abréviation de l'unité de finalité de la quantité
                    ' Reset first, then set by any t63 row of the regroupement whose ff is true or
                    ' whose f1 is 2 or 3; one matching row is enough.
                    Medicament.FlgStupefiant = False
                    j_rsRegroupement = SqlSelect(db_med, "t63", "t63.f0 = '" & Medicament.CodeRegroupement & "'", "", "", "", "", 0, False)
                    For i_iBoucleProduit = 0 To j_rsRegroupement.RecordCount - 1
                        If j_rsRegroupement.Fields("ff").Value Or (RemplaceNull(j_rsRegroupement.Fields("f1").Value, 0) = 2) Or (RemplaceNull(j_rsRegroupement.Fields("f1").Value, 0) = 3) Then
                            Medicament.FlgStupefiant = True
                        End If
                        j_rsRegroupement.MoveNext()
                    Next i_iBoucleProduit
                    j_rsRegroupement.Close()
                End If
                j_rsLibelleDCI.Close()
            End If

            ' The product list is rebuilt from scratch. ReDim to (0) leaves one empty slot, so the
            ' array is never Nothing even when NbProduit stays 0.
            Medicament.NbProduit = 0
            ReDim Medicament.produit(0)
            ' Runs once per entry of CodeSpecialiteGlobalSiDci, so a DCI code can collect products
            ' for several entries.
            For i_iBoucleProduit = 0 To UBound(Medicament.CodeSpecialiteGlobalSiDci)
                ' lecture de la ligne des specialites produits de la specialite : FichedeSpecialiteprodiut.PreparationGalenique
                j_rs = SqlSelect(db_med, "t31 inner join t4b on t31.f1=t4b.f0", "t31.f0 = '" & Medicament.CodeSpecialiteGlobalSiDci(i_iBoucleProduit) & "'", "", "t31.*,t4b.flibelledci,t4b.fs,t4b.f2", "", "", 0, False)
                ' With no t31 row, one product is still added: its code is the global specialty
                ' code and its label is t4b.flibelledci of the current SiDci code.
                If j_rs.RecordCount = 0 Then
                    Medicament.NbProduit = Medicament.NbProduit + 1
                    ReDim Preserve Medicament.produit(Medicament.NbProduit - 1)
                    Medicament.produit(Medicament.NbProduit - 1).CodeProduit = Medicament.CodeSpecialiteGlobal
                    Medicament.produit(Medicament.NbProduit - 1).LibelleProduit = SelChampAvecF0(db_med, "t4b", "flibelledci", Medicament.CodeSpecialiteGlobalSiDci(i_iBoucleProduit), False, False)
                Else
                    ' NbProduit is raised by the whole row count first, and the rows are then
                    ' written from the end backwards. For example, with 1 product already and 3
                    ' rows, NbProduit becomes 4 and the rows land in indices 3, 2, 1, so they end
                    ' up in reverse order.
                    Medicament.NbProduit = Medicament.NbProduit + j_rs.RecordCount
                    If Medicament.NbProduit > 0 Then
                        ReDim Preserve Medicament.produit(Medicament.NbProduit - 1)
                    End If
                    For y As Short = 0 To j_rs.RecordCount - 1
                        Medicament.produit(Medicament.NbProduit - 1 - y).CodeProduit = j_rs.Fields("f1").Value
                        Medicament.produit(Medicament.NbProduit - 1 - y).LibelleProduit = j_rs.Fields("t4b.f2").Value
                        j_rs.MoveNext()
                    Next y
                End If
                j_rs.Close()
            Next i_iBoucleProduit

            rs.Close()
            rs = Nothing

            ' The main row is read again, now left-joined to t25 so the form number is available;
            ' rs stays open until the cleanup at the end.
            rs = SqlSelect(db_med, "  t4b left join t25 on (t4b.f1 = t25.f0 ) ", "WHERE t4b.f0 = '" & Medicament.CodeSpecialiteGlobal & "'", "", "", "", "", 0, False)
            ' Exactly one row is expected. Other counts are only reported, and the RecordCount = 1
            ' test below then skips the whole detail block.
            If rs.RecordCount <> 1 Then
                StopDev("")
            End If
            ' For a DCI, interaction classes and standard posology come from the DCI row (SiDci
            ' index 1). Otherwise rs_direct is the very same object as rs, which is why the
            ' cleanup closes it only once in that case.
            If Medicament.FlgSpecialiteDCI Then
                rs_direct = SqlSelect(db_med, "  t4b left join t25 on (t4b.f1 = t25.f0 ) ", "WHERE t4b.f0 = '" & Medicament.CodeSpecialiteGlobalSiDci(1) & "'", "", "", "", "", 0, False)
                If rs_direct.RecordCount <> 1 Then
                    StopDev("")
                End If
            Else
                rs_direct = rs
            End If
            If rs.RecordCount = 1 Then
                Medicament.LibelleDci = rs.Fields("fLibelleDci").Value
                If Medicament.FlgSpecialiteDCI Then
                    ' The code used for the abstract follows the same index rule as rs_direct:
                    ' SiDci(1) for a DCI, SiDci(0) otherwise.
                    Medicament.CodeSpecialiteGlobalPourAbstract = Medicament.CodeSpecialiteGlobalSiDci(1)
                Else
                    Medicament.CodeSpecialiteGlobalPourAbstract = Medicament.CodeSpecialiteGlobalSiDci(0)
                End If

                ' The stored generic-name label is kept unless it is empty or the caller set bit
                ' &H8 of IdType.
                If rs.Fields("fLibelleDci").Value = "" Or (IdType And &H8) <> 0 Then
                    ' Starting value only. A DCI then takes its own t4b.f2, and a non-DCI takes
                    ' the t4b.f2 of its t3f relation-8 row when one exists.
                    Medicament.LibelleDci = ModifLibelleDci(Medicament.LibellePublicMed) ' Nom générique
                    If Medicament.FlgSpecialiteDCI = True Then
                        Medicament.LibelleDci = rs.Fields("t4b.f2").Value
                    Else
                        ' At most one relation-8 row is expected; more are reported, and the first
                        ' row is used anyway.
                        rs_indirect = SqlSelect(db_med, "t3f inner join t4b on t3f.f1 = t4b.f0", "t3f.f0 = '" & Medicament.CodeSpecialiteGlobal & "' and t3f.f2 = 8", "", "", "", "", 0, False)
                        If rs_indirect.RecordCount > 1 Then
                            StopDev("")
                        End If
                        If rs_indirect.RecordCount > 0 Then
                            Medicament.LibelleDci = rs_indirect.Fields("t4b.f2").Value
                        End If
                        rs_indirect.Close()

                        ' The relation-9 row in t3f supplies codeMedicamentVirtuel from the linked
                        ' t4b.f8; without such a row the field keeps its previous value.
                        rs_indirect = SqlSelect(db_med, "t3f inner join t4b on t3f.f1 = t4b.f0", "t3f.f0 = '" & Medicament.CodeSpecialiteGlobal & "' and t3f.f2 = 9", "", "", "", "", 0, False)
                        If rs_indirect.RecordCount > 1 Then
                            StopDev("")
                        End If
                        If rs_indirect.RecordCount > 0 Then
                            Medicament.codeMedicamentVirtuel = rs_indirect.Fields("t4b.f8").Value
                        End If
                        rs_indirect.Close()
                    End If
                    ' Both columns are queued together whenever either the label or the DCI flag
                    ' differs from the stored row. For example, a stored empty label that is now
                    ' recomputed always triggers a write.
                    If Medicament.LibelleDci <> RemplaceNull(rs.Fields("flibelledci").Value, "") Or Medicament.FlgSpecialiteDCI <> rs.Fields("fFlgDci").Value Then
                        SqlAjout("flibelledci", Medicament.LibelleDci, False)
                        SqlAjout("fFlgDci", Medicament.FlgSpecialiteDCI, False)
                        k_bChangement = True
                    End If
                End If

                ' For TypeBase 4 the relation-9 link is followed again, independently of bit &H8:
                ' the linked t4b code is taken first, then its own t4b row is read for f8. When
                ' found, this overwrites any codeMedicamentVirtuel set above.
                If Medicament.TypeBase = 4 Then
                    rs_indirect = SqlSelect(db_med, "t4b left join t3f on t3f.f1 = t4b.f0", "t3f.f0 = '" & Medicament.CodeSpecialiteGlobal & "' and t3f.f2 = 9", "", "", "", "", 0, False)
                    If rs_indirect.RecordCount > 1 Then
                        StopDev("")
                    End If
                    If rs_indirect.RecordCount > 0 Then
                        strDDMaj = rs_indirect.Fields("t4b.f0").Value
                        rs_indirect.Close()
                        ' Rereads the linked specialty by its t4b code so that its f8 can be
                        ' taken, using the code just found through t3f.
                        rs_indirect = SqlSelect(db_med, "t4b", "f0 = '" & strDDMaj & "'", "", "", "", "", 0, False)
                        If rs_indirect.RecordCount > 1 Then
                            StopDev("")
                        End If
                        If rs_indirect.RecordCount > 0 Then
                            Medicament.codeMedicamentVirtuel = rs_indirect.Fields("f8").Value
                        End If
                        rs_indirect.Close()
                    Else
                        ' Closed in both branches, because the recordset is reassigned in the
                        ' found branch.
                        rs_indirect.Close()
                    End If
                End If


                ' For a DCI all three labels take t4b.f2; otherwise the reduced and public labels
                ' come from f8 and fs. Other TypeBase values leave all three labels unchanged.
                If Medicament.TypeBase = 0 Or Medicament.TypeBase = 4 Then
                    If Medicament.FlgSpecialiteDCI Then
                        Medicament.LibelleSpecialite = rs.Fields("t4b.f2").Value 'LibelleSpecialite
                        Medicament.LibelleReduitSpecialite = rs.Fields("t4b.f2").Value 'LibelleSpecialiteReduit
                        Medicament.LibellePublicSpecialite = rs.Fields("t4b.f2").Value ' Libellépublic de la Spécialité
                    Else
                        Medicament.LibelleSpecialite = rs.Fields("t4b.f2").Value 'LibelleSpecialite
                        Medicament.LibelleReduitSpecialite = rs.Fields("t4b.f8").Value 'LibelleSpecialiteReduit
                        Medicament.LibellePublicSpecialite = rs.Fields("fs").Value ' Libellépublic de la Spécialité
                    End If
                End If
                ' With NumUv = 0 the displayed labels are replaced by the specialty labels; with
                ' any other value the caller's labels are kept.
                If Medicament.NumUv = 0 Then
                    ' TV93 : la VA de la base est mise à jour.
                    Medicament.LibellePublicMed = Medicament.LibellePublicSpecialite 'Mise à jour du Libellepublic avec Libellepublicspecialite
                    Medicament.LibelleMed = Medicament.LibelleSpecialite ' Mise à jour du Libellespecialite
                End If
                ' A specialty without a matching t25 row gets form number 0 through the left join.
                Medicament.NumForme = RemplaceNull(rs.Fields("t25.f0").Value, 0)  ' Num de la forme de la Specialite
                Medicament.NumDosage = RemplaceNull(rs.Fields("fb").Value, 0) 'Dosage
                ' The dosage label is looked up only for a positive dosage number; 0 leaves
                ' LibelleDosage as it was.
                If Medicament.NumDosage > 0 Then
                    rs_indirect = SqlSelect(db_med, "t1c", "WHERE f0 = " & Medicament.NumDosage, "", "", "", "", 0, False)
                    If rs_indirect.RecordCount <> 1 Then
                        StopDev("")
                    End If
                    If rs_indirect.RecordCount > 0 Then
                        Medicament.LibelleDosage = DeCompresseChaine(rs_indirect.Fields("f1").Value)
                    End If
                    rs_indirect.Close()
                End If
                Medicament.CodeClasseATC = RemplaceNull(rs.Fields("fa").Value, "")
                ' The length check keeps Left safe. FlgTSO is only ever set to True here, never
                ' cleared, so a value passed in as True stays True for other classes.
                If Medicament.CodeClasseATC.Length() >= 5 Then
                    If Left(Medicament.CodeClasseATC, 5) = "N07BC" Then
                        Medicament.FlgTSO = True
                    End If
                End If

                ' The stored price and SEMP class are used as they are unless the price is
                ' negative or bit &H4 of IdType is set. For example, a stored price of -1 triggers
                ' both recomputations.
                Medicament.PrixUcdSpecialite = rs.Fields("fprixucd").Value
                Medicament.CodeClasseSemp = rs.Fields("fClasseSemp").Value
                If Medicament.PrixUcdSpecialite < 0 Or (IdType And &H4) <> 0 Then  ' Prix Ucd
                    ' The SEMP class is taken from t4B.f7 and queued for writing only if it
                    ' differs from the stored fClasseSemp.
                    Medicament.CodeClasseSemp = RemplaceNull(rs.Fields("t4B.f7").Value, 0)
                    If RemplaceNull(rs.Fields("fClasseSemp").Value, "") <> Medicament.CodeClasseSemp Then
                        SqlAjout("fClasseSemp", Medicament.CodeClasseSemp, False)
                        k_bChangement = True
                    End If

                    ' The UCD price is recomputed for the specialty; the comparison that follows
                    ' decides whether fPrixUcd is queued for writing.
                    rCalculPrixUcdSpecialite(Medicament.CodeSpecialiteGlobal, Medicament.PrixUcdSpecialite)
                    If RemplaceNull(rs.Fields("fprixucd").Value, 0) <> Medicament.PrixUcdSpecialite Then
                        SqlAjout("fPrixUcd", Medicament.PrixUcdSpecialite, False)
                        k_bChangement = True
                    End If
                End If

                ' Any non-zero fq sets the flag; a Null fq counts as 0.
                Medicament.FlgSurveillanceRenforcee = RemplaceNull(rs.Fields("fq").Value, 0) <> 0
                ' Interaction classes are reset to zero entries with one empty slot before the
                ' optional lookup.
                Medicament.NbClasseInteractions = 0
                ReDim Medicament.ClasseInteraction(0)
                If TestPasNull(rs_direct.Fields("t4b.f4")) Then
                    ' Lecture du niveau de la classe d'interaction
                    If IsDBNull(rs_direct.Fields("t4b.f4").Value) Then
                        ' Both branches read t37 joined to t26 ordered by f2; the Null branch
                        ' matches rows whose t37.f0 is Null instead of comparing to a number.
                        rs_indirect = SqlSelect(db_med, " t37 INNER JOIN t26 on t37.f1 = t26.f0", "t37.f0 is null", "f2", "t37.f1 , t26.*", "", "", 0, False)
                    Else
                        rs_indirect = SqlSelect(db_med, " t37 INNER JOIN t26 on t37.f1 = t26.f0", "t37.f0 = " & CStr(rs_direct.Fields("t4b.f4").Value), "f2", "t37.f1 , t26.*", "", "", 0, False)
                    End If
                    If rs_indirect.RecordCount > 0 Then
                        Medicament.NbClasseInteractions = rs_indirect.RecordCount
                        ' The array is sized to exactly the row count, so NbClasseInteractions and
                        ' its upper bound stay in step.
                        ReDim Medicament.ClasseInteraction(Medicament.NbClasseInteractions - 1)
                        For _i_BoucleClasseInteraction = 0 To Medicament.NbClasseInteractions - 1
                            With Medicament.ClasseInteraction(_i_BoucleClasseInteraction)
                                .NumClasse = rs_indirect.Fields("t37.f1").Value
                                .LibelleClasse = rs_indirect.Fields("t26.f1").Value
                                .NiveauClasse = rs_indirect.Fields("f2").Value
                                .DefinitionClasse = DeCompresseChaine(rs_indirect.Fields("f4").Value)
                                ' A trailing CRLF is removed first, then a trailing period. For
                                ' example, "Inhibiteurs." followed by CRLF becomes "Inhibiteurs".
                                ' The length guards leave a text that is only a CRLF, or only ".",
                                ' untouched.
                                If Len(.DefinitionClasse) > 2 Then
                                    If Right(.DefinitionClasse, 2) = vbCrLf Then
                                        .DefinitionClasse = Left(.DefinitionClasse, Len(.DefinitionClasse) - 2)
                                    End If
                                End If
                                If Len(.DefinitionClasse) > 1 Then
                                    If Right(.DefinitionClasse, 1) = "." Then
                                        .DefinitionClasse = Left(.DefinitionClasse, Len(.DefinitionClasse) - 1)
                                    End If
                                End If
                            End With
                            rs_indirect.MoveNext()
                        Next _i_BoucleClasseInteraction
                    End If
                    rs_indirect.Close()
                End If
                ' Lecture de la posologie standard de la specialite (il ne doit pas y avoir posologie standard sur les DCI)
                j_rs = SqlSelect(db_med, "t2p", "WHERE f1 = '" + rs_direct.Fields("t4b.f0").Value + "'", "", "", "", "", 0, False)
                ' Every posology entry gets twelve PosoSemp slots (0 to 11) before filling: slots
                ' 0 to 2 hold quantity and frequency, 3 and 4 quantity only, 5 to 8 duration, and
                ' 9 to 11 the route-specific quantities read from t2s.
                Medicament.NbPosologieSemp = j_rs.RecordCount
                If Medicament.NbPosologieSemp > 0 Then
                    ReDim Medicament.PosologieSemp(Medicament.NbPosologieSemp - 1)
                    For _i_BoucleClasseInteraction = 0 To Medicament.NbPosologieSemp - 1
                        ReDim Medicament.PosologieSemp(_i_BoucleClasseInteraction).PosoSemp(11)
                    Next _i_BoucleClasseInteraction
                End If
                ' j_rs advances one row per entry, in step with the loop counter, so entry n holds
                ' row n of t2p.
                For _i_BoucleClasseInteraction = 0 To Medicament.NbPosologieSemp - 1
                    With Medicament.PosologieSemp(_i_BoucleClasseInteraction)
                        .NumPosologieSemp = j_rs.Fields("f0").Value

                        .PosoSemp(0).QuantitePosoSemp = RemplaceNull(j_rs.Fields("f2").Value, 0)
                        .PosoSemp(0).NumUniteQuantite = RemplaceNull(j_rs.Fields("f3").Value, 0)
                        .PosoSemp(0).LibelleFrequenceSemp = RemplaceNull(j_rs.Fields("f4").Value, "")
                        .PosoSemp(0).FrequencePosoSemp = RemplaceNull(j_rs.Fields("f5").Value, 0)
                        .PosoSemp(0).NumUniteFrequence = RemplaceNull(j_rs.Fields("f6").Value, 0)

                        .PosoSemp(1).QuantitePosoSemp = RemplaceNull(j_rs.Fields("f7").Value, 0)
                        .PosoSemp(1).NumUniteQuantite = RemplaceNull(j_rs.Fields("f8").Value, 0)
                        .PosoSemp(1).LibelleFrequenceSemp = RemplaceNull(j_rs.Fields("f9").Value, "")
                        .PosoSemp(1).FrequencePosoSemp = RemplaceNull(j_rs.Fields("fA").Value, 0)
                        .PosoSemp(1).NumUniteFrequence = RemplaceNull(j_rs.Fields("fB").Value, 0)

                        .PosoSemp(2).QuantitePosoSemp = RemplaceNull(j_rs.Fields("fC").Value, 0)
                        .PosoSemp(2).NumUniteQuantite = RemplaceNull(j_rs.Fields("fD").Value, 0)
                        .PosoSemp(2).LibelleFrequenceSemp = RemplaceNull(j_rs.Fields("fE").Value, "")
                        .PosoSemp(2).FrequencePosoSemp = RemplaceNull(j_rs.Fields("fF").Value, 0)
                        .PosoSemp(2).NumUniteFrequence = RemplaceNull(j_rs.Fields("fG").Value, 0)

                        .PosoSemp(3).QuantitePosoSemp = RemplaceNull(j_rs.Fields("fH").Value, 0)
                        .PosoSemp(3).NumUniteQuantite = RemplaceNull(j_rs.Fields("fI").Value, 0)

                        .PosoSemp(4).QuantitePosoSemp = RemplaceNull(j_rs.Fields("fJ").Value, 0)
                        .PosoSemp(4).NumUniteQuantite = RemplaceNull(j_rs.Fields("fK").Value, 0)

                        .PosoSemp(5).DureePosoSemp = RemplaceNull(j_rs.Fields("fL").Value, 0)
                        .PosoSemp(5).NumUniteDuree = RemplaceNull(j_rs.Fields("fM").Value, 0)
                        .PosoSemp(6).DureePosoSemp = RemplaceNull(j_rs.Fields("fN").Value, 0)
                        .PosoSemp(6).NumUniteDuree = RemplaceNull(j_rs.Fields("fO").Value, 0)
                        ' True only when fP equals -1, the value DAO returns for a True field; a
                        ' Null fP makes the comparison Null, which the Boolean assignment does not
                        ' accept.
                        .FlgPosoFixe = j_rs.Fields("fP").Value = -1
                        .TypePosoSemp_Renamed = RemplaceNull(j_rs.Fields("fu").Value, 0)
                        .PosoSemp(7).DureePosoSemp = RemplaceNull(j_rs.Fields("fQ").Value, 0)
                        .PosoSemp(7).NumUniteDuree = RemplaceNull(j_rs.Fields("fR").Value, 0)
                        .PosoSemp(8).DureePosoSemp = RemplaceNull(j_rs.Fields("fS").Value, 0)
                        .PosoSemp(8).NumUniteDuree = RemplaceNull(j_rs.Fields("fT").Value, 0)

                        ' Dosage limits come from t2L rows whose f4 equals this posology number.
                        ' Each row also needs one t2A row for its type label and one t24 row for
                        ' its unit label.
                        rs_indirect = SqlSelect(db_med, "t2L", "WHERE f4 = " & .NumPosologieSemp & "", "", "", "", "", 0, False)
                        .NbEpp = rs_indirect.RecordCount
                        If .NbEpp > 0 Then
                            ReDim Preserve .Epp(.NbEpp - 1)
                        End If
                        For _i_BoucleSection = 0 To .NbEpp - 1
                            With .Epp(_i_BoucleSection)
                                .Type = rs_indirect.Fields("f0").Value
                                k_bFaitUppercasePremiereLettre = SqlSelect(db_med, "t2A", "WHERE f0 = " & .Type & "", "", "", "", "", 0, False)
                                If k_bFaitUppercasePremiereLettre.RecordCount <> 1 Then
                                    StopDev("")
                                End If
                                If k_bFaitUppercasePremiereLettre.RecordCount > 0 Then
                                    .LibelleType = k_bFaitUppercasePremiereLettre.Fields("f1").Value
                                End If
                                k_bFaitUppercasePremiereLettre.Close()
                                .BorneInf = rs_indirect.Fields("f1").Value
                                .BorneSup = rs_indirect.Fields("f2").Value
                                .CodeUniteBorne = rs_indirect.Fields("f3").Value
                                k_bFaitUppercasePremiereLettre = SqlSelect(db_med, "t24", "WHERE f0 = " & .CodeUniteBorne & "", "", "", "", "", 0, False)
                                If k_bFaitUppercasePremiereLettre.RecordCount <> 1 Then
                                    StopDev("")
                                End If
                                If k_bFaitUppercasePremiereLettre.RecordCount > 0 Then
                                    .LibelleUniteBorne = k_bFaitUppercasePremiereLettre.Fields("f1").Value
                                End If
                                k_bFaitUppercasePremiereLettre.Close()
                                .TypeDescripteur = RemplaceNull(rs_indirect.Fields("f6").Value, "")
                                ' Blank, "H" and "I" all give an empty label. Any other letter is
                                ' reported by StopDev, but the loop continues and
                                ' LibelleTypeDescripteur keeps its previous value.
                                Select Case .TypeDescripteur
                                    Case ""
                                        .LibelleTypeDescripteur = ""
                                    Case "A"
                                        .LibelleTypeDescripteur = "Allaitement"
                                    Case "F"
                                        .LibelleTypeDescripteur = "Sexe Feminin"
                                    Case "M"
                                        .LibelleTypeDescripteur = "Sexe Masculin"
                                    Case "H"
                                        .LibelleTypeDescripteur = ""
                                    Case "I"
                                        .LibelleTypeDescripteur = ""
                                    Case Else
                                        StopDev("")
                                End Select
                                rs_indirect.MoveNext()
                            End With
                        Next _i_BoucleSection
                        rs_indirect.Close()

                        ' Lecture de la Classeed Vol Semp
                        rs_indirect = SqlSelect(db_med, "t2M INNER JOIN t15 ON t2M.f1 = t15.f0", "WHERE t2M.f0 = " & .NumPosologieSemp & "", "", "t15.*", "", "", 0, False)
                        .NbVoieSEmp = rs_indirect.RecordCount
                        If .NbVoieSEmp > 0 Then
                            ReDim .VoieSemp(.NbVoieSEmp - 1)
                        End If
                        For _i_BoucleSection = 0 To .NbVoieSEmp - 1
                            With .VoieSemp(_i_BoucleSection)
                                .NumVoie = rs_indirect.Fields("f0").Value
                                .LibelleVoie = rs_indirect.Fields("f1").Value
                                .CodeVoie = rs_indirect.Fields("f2").Value
                                rs_indirect.MoveNext()
                            End With
                        Next _i_BoucleSection
                        rs_indirect.Close()

                        ' Lecture de la posologie spécifique liée à la voie d'administration
                        rs_indirect = SqlSelect(db_med, "t2s", "WHERE f0 = " & .NumPosologieSemp & " and f1 = '" & CStr(j_rs.Fields("f1").Value) & "'", "", "", "", "", 0, False)
                        If rs_indirect.RecordCount > 1 Then
                            StopDev("")
                        End If
                        If rs_indirect.RecordCount >= 1 Then
                            With .PosoSemp(9)
                                .QuantitePosoSemp = RemplaceNull(rs_indirect.Fields("f2").Value, 0)
                                .NumUniteQuantite = RemplaceNull(rs_indirect.Fields("f3").Value, 0)
                            End With
                            With .PosoSemp(10)
                                .QuantitePosoSemp = RemplaceNull(rs_indirect.Fields("f4").Value, 0)
                                .NumUniteQuantite = RemplaceNull(rs_indirect.Fields("f5").Value, 0)
                            End With
                            With .PosoSemp(11)
                                .QuantitePosoSemp = RemplaceNull(rs_indirect.Fields("f6").Value, 0)
                                .NumUniteQuantite = RemplaceNull(rs_indirect.Fields("f7").Value, 0)
                            End With
                        End If
                        rs_indirect.Close()

                        ' Called only after all twelve slots, the limits and the routes of this
                        ' entry are filled, and before j_rs moves to the next row.
                        InitPosologieSemp(Medicament.PosologieSemp(_i_BoucleClasseInteraction), Medicament)
                        j_rs.MoveNext()
                    End With
                Next _i_BoucleClasseInteraction

                ' Lecture du champ FlgTypeDeProduit
                Medicament.FlgPsychotrope = rs.Fields("ff").Value ' Flag psychotrope et Stupefiant/Liste I et II
                Medicament.FlgDopant = rs.Fields("fg").Value
                Medicament.FlgPasDonneeTherapeutique = rs.Fields("fj").Value = 1
                ' Runs once all posology entries are loaded, after the posology loop has finished.
                InitUnitePoso(Medicament)


                j_rs.Close()

                ' Lecture de la vigilance
                Medicament.NumVigilance = RemplaceNull(rs.Fields("fd").Value, 0)
                If Medicament.NumVigilance > 0 Then
                    rs_indirect = SqlSelect(db_med, "t5a", "WHERE f0 = " & Medicament.NumVigilance, "", "", "", "", 0, False)
                    If rs_indirect.RecordCount <> 1 Then
                        StopDev("")
                    End If
                    If rs_indirect.RecordCount > 0 Then
                        Medicament.LibelleVigilance = rs_indirect.Fields("f1").Value
                        Medicament.NiveauVigilance = rs_indirect.Fields("f3").Value
                    End If
                    rs_indirect.Close()
                    Medicament.CommentaireVigilance = DeCompresseChaine(rs.Fields("fe").Value)
                End If

                ' Lecture du champ lié à la voie d'administration
                rs_indirect = SqlSelect(db_med, "t0a INNER JOIN t15 on t0a.f1 = t15.f0", "WHERE t0a.f0 = '" & Medicament.CodeSpecialiteGlobal & "'", "", "t15.*", "", "", 0, False)
                Medicament.NbVoie = rs_indirect.RecordCount
                If Medicament.NbVoie > 0 Then
                    ReDim Medicament.Voie(Medicament.NbVoie - 1)
                End If
                For _i_BoucleClasseInteraction = 0 To Medicament.NbVoie - 1
                    With Medicament.Voie(_i_BoucleClasseInteraction)
                        .NumVoie = rs_indirect.Fields("f0").Value
                        .LibelleVoie = rs_indirect.Fields("f1").Value
                        .CodeVoie = rs_indirect.Fields("f2").Value
                        rs_indirect.MoveNext()
                    End With
                Next _i_BoucleClasseInteraction
                rs_indirect.Close()
                '
                ' Rechercher les composants du produit (comp Act et comp excipients)
                '
                Medicament.NbSubstanceActive = 0
                Medicament.NbExcipient = 0
                For _i_BoucleClasseInteraction = 0 To Medicament.NbProduit - 1
                    rs_indirect = rRechercheSubstancesDansProduit(Medicament.produit(_i_BoucleClasseInteraction).CodeProduit)
                    For y As Short = 0 To rs_indirect.RecordCount - 1
                        ' A row with t08.fb = 0 becomes an active substance; otherwise it becomes
                        ' an excipient only when t08.f2 is 8199, 41 or 42, and any other row is
                        ' skipped.
                        If rs_indirect.Fields("t08.fb").Value = 0 Then
                            ReDim Preserve Medicament.SubstanceActive(Medicament.NbSubstanceActive)
                            With Medicament.SubstanceActive(Medicament.NbSubstanceActive)
                                .CodeClasse = rs_indirect.Fields("t27.f0").Value
                                .LibelleClasse = rs_indirect.Fields("t27.f2").Value
                                .QuantiteClasse = RemplaceNull(rs_indirect.Fields("t07.f4").Value, 0)
                                ' The plural unit label is used for a quantity above 1. For
                                ' example, 1 gives the singular label and 2.5 the plural one; a
                                ' Null quantity counts as 0 and gives the singular.
                                If .QuantiteClasse > 1 Then
                                    .LibelleUnite = LectureUniteParNum(rs_indirect.Fields("t07.f5").Value).libellePluriel
                                Else
                                    .LibelleUnite = LectureUniteParNum(rs_indirect.Fields("t07.f5").Value).libelle
                                End If
                            End With
                            Medicament.NbSubstanceActive = Medicament.NbSubstanceActive + 1
                        ElseIf rs_indirect.Fields("t08.f2").Value = 8199 Or rs_indirect.Fields("t08.f2").Value = 41 Or rs_indirect.Fields("t08.f2").Value = 42 Then
                            ReDim Preserve Medicament.Excipient(Medicament.NbExcipient)
                            With Medicament.Excipient(Medicament.NbExcipient)
                                .CodeClasse = rs_indirect.Fields("t27.f0").Value
                                .LibelleClasse = rs_indirect.Fields("t27.f2").Value
                                .QuantiteClasse = RemplaceNull(rs_indirect.Fields("t07.f4").Value, 0)
                                If .QuantiteClasse > 1 Then
                                    .LibelleUnite = LectureUniteParNum(RemplaceNull(rs_indirect.Fields("t07.f5").Value, 0)).libellePluriel
                                Else
                                    .LibelleUnite = LectureUniteParNum(RemplaceNull(rs_indirect.Fields("t07.f5").Value, 0)).libelle
                                End If
                            End With
                            Medicament.NbExcipient = Medicament.NbExcipient + 1
                        End If

                        rs_indirect.MoveNext()
                    Next
                    rs_indirect.Close()
                    rs_indirect = Nothing


                    ' t11 rows add further active-substance entries with only code and label set;
                    ' their quantity and unit keep the default values of the newly grown slot.
                    rs_indirect = SqlSelect(db_med, "t11 inner join t27 on (t11.f1 = t27.f0) ", "t11.f0 = '" & Medicament.produit(_i_BoucleClasseInteraction).CodeProduit & "'", "", "", "", "", 0, False)
                    For y As Short = 0 To rs_indirect.RecordCount - 1
                        ReDim Preserve Medicament.SubstanceActive(Medicament.NbSubstanceActive)
                        With Medicament.SubstanceActive(Medicament.NbSubstanceActive)
                            .CodeClasse = rs_indirect.Fields("t27.f0").Value
                            .LibelleClasse = rs_indirect.Fields("f2").Value
                        End With
                        Medicament.NbSubstanceActive = Medicament.NbSubstanceActive + 1
                        rs_indirect.MoveNext()
                    Next
                    rs_indirect.Close()
                    rs_indirect = Nothing
                Next
                ' Suppression des doublons dans la liste des composants actifs et des excipients du produit
                SupprimeClasseIdentique(Medicament.NbSubstanceActive, Medicament.SubstanceActive)
                SupprimeClasseIdentique(Medicament.NbExcipient, Medicament.Excipient)

                ' Constitution de la liste des s de la spécialite (médicament + composants)
                Medicament.NbClasseAllergieMed = 0
                Medicament.NbSubstanceAllergieMed = 0
                ' Insertion des composants actifs
                For _i_BoucleClasseInteraction = 0 To Medicament.NbSubstanceActive - 1
                    ' Level 1 marks the substance's own class. When
                    ' AjouteClasseAllergieDeSubstance returns False, the substance itself is added
                    ' instead and its t5i classes are added at level 2; when it returns True, the
                    ' t5i expansion is skipped.
                    If Not AjouteClasseAllergieDeSubstance(Medicament.SubstanceActive(_i_BoucleClasseInteraction).CodeClasse _
                        , "Substance: " & Medicament.SubstanceActive(_i_BoucleClasseInteraction).LibelleClasse, 1, Medicament.NbClasseAllergieMed, Medicament.ClasseAllergieMed) Then
                        AjouteSubstanceAllergie(Medicament.SubstanceActive(_i_BoucleClasseInteraction).CodeClasse, "Substance: " & Medicament.SubstanceActive(_i_BoucleClasseInteraction).LibelleClasse, 1, Medicament.NbSubstanceAllergieMed, Medicament.SubstanceAllergieMed)
                        rs_indirect = SqlSelect(db_med, "t5i", "f1 = '" & Medicament.SubstanceActive(_i_BoucleClasseInteraction).CodeClasse & "'", "", "", "", "", 0, False)
                        For y As Short = 0 To rs_indirect.RecordCount - 1
                            If Not AjouteClasseAllergieDeSubstance(rs_indirect.Fields("f0").Value, "Substance: " & Medicament.SubstanceActive(_i_BoucleClasseInteraction).LibelleClasse, 2, Medicament.NbClasseAllergieMed, Medicament.ClasseAllergieMed) Then
                                AjouteSubstanceAllergie(rs_indirect.Fields("f0").Value, "Substance: " & Medicament.SubstanceActive(_i_BoucleClasseInteraction).LibelleClasse, 2, Medicament.NbSubstanceAllergieMed, Medicament.SubstanceAllergieMed)
                            End If
                            rs_indirect.MoveNext()
                        Next
                        rs_indirect.Close()
                        rs_indirect = Nothing
                    End If
                Next

                ' Recherche des s des excipients (si Medicament.FlgSpecialiteDCI = TRUe => Excipient toujours vide. Voir fonctio rCalculInfoSpecialite)
                If Medicament.FlgSpecialiteDCI = False Then
                    For _i_BoucleClasseInteraction = 0 To Medicament.NbExcipient - 1
                        If Not AjouteClasseAllergieDeSubstance(Medicament.Excipient(_i_BoucleClasseInteraction).CodeClasse _
                            , "Excipient: " & Medicament.Excipient(_i_BoucleClasseInteraction).LibelleClasse, 1, Medicament.NbClasseAllergieMed, Medicament.ClasseAllergieMed) Then
                            AjouteSubstanceAllergie(Medicament.Excipient(_i_BoucleClasseInteraction).CodeClasse, "Excipient: " & Medicament.Excipient(_i_BoucleClasseInteraction).LibelleClasse, 1, Medicament.NbSubstanceAllergieMed, Medicament.SubstanceAllergieMed)
                            rs_indirect = SqlSelect(db_med, "t5i", "f1 = '" & Medicament.Excipient(_i_BoucleClasseInteraction).CodeClasse & "'", "", "", "", "", 0, False)
                            For y As Short = 0 To rs_indirect.RecordCount - 1
                                If Not AjouteClasseAllergieDeSubstance(rs_indirect.Fields("f0").Value, "Excipient: " & Medicament.Excipient(_i_BoucleClasseInteraction).LibelleClasse, 2, Medicament.NbClasseAllergieMed, Medicament.ClasseAllergieMed) Then
                                    AjouteSubstanceAllergie(rs_indirect.Fields("f0").Value, "Excipient: " & Medicament.Excipient(_i_BoucleClasseInteraction).LibelleClasse, 2, Medicament.NbSubstanceAllergieMed, Medicament.SubstanceAllergieMed)
                                End If
                                rs_indirect.MoveNext()
                            Next
                            rs_indirect.Close()
                            rs_indirect = Nothing
                        End If
                    Next
                End If

                ' Trier les classes qui doivent l'être
                SupprimeClasseIdentique(Medicament.NbClasseAllergieMed, Medicament.ClasseAllergieMed)
                SupprimeClasseIdentique(Medicament.NbSubstanceAllergieMed, Medicament.SubstanceAllergieMed)

                ' The update date is copied only for TypeBase 0 or 4, the same bases that receive
                ' specialty labels above.
                If Medicament.TypeBase = 0 Or Medicament.TypeBase = 4 Then
                    Medicament.DateMaj = RemplaceNull(rs.Fields("fc").Value, "")
                End If

                ' Link rows come from t49, t45 and t4a ordered by t45.fc. v is sized RecordCount +
                ' 1 rows by two columns because VB upper bounds are inclusive.
                rs_indirect = SqlSelect(db_med, " ( ( t49 inner join t45 on t49.f1 = t45.f0) inner join t4a on t45.f4 = t4a.f0 ) ", "WHERE t49.f0 = '" + rs.Fields("t4b.f0").Value + "'", "t45.fc", "t45.f5,t45.fc,t4a.f1", "", "", 0, False)
                ReDim v(rs_indirect.RecordCount, 1)
                For _i_BoucleClasseInteraction = 0 To rs_indirect.RecordCount - 1
                    ' Rows with an empty link leave their v slots empty. Otherwise column 0 holds
                    ' "label: link", followed by the update date in parentheses when one exists,
                    ' and column 1 holds the date alone.
                    strHttp = ModifHttpVidal((RemplaceNull(rs_indirect.Fields("f5").Value, "")))
                    If strHttp <> "" Then
                        strHttp = rs_indirect.Fields("f1").Value + ": " + ModifHttpVidal(strHttp)
                        strDDMaj = RemplaceNull(rs_indirect.Fields("fc").Value, "")
                        If strDDMaj <> "" Then
                            strHttp = strHttp & "   ( Date maj: " & strDDMaj & " )"
                        End If

                        v(_i_BoucleClasseInteraction, 0) = strHttp
                        v(_i_BoucleClasseInteraction, 1) = strDDMaj
                    End If
                    rs_indirect.MoveNext()
                Next _i_BoucleClasseInteraction
                rs_indirect.Close()
                rs_indirect = Nothing
                ' Everything below up to the end of the detail block runs only when bit &H2 of
                ' IdType is set.
                If (IdType And &H2) <> 0 Then
                    Medicament.LibelleContenu = CalculLibelleContenu(Medicament.CodeRegroupement)

                    Medicament.LibelleClasseATC = SelChampAvecF0(db_med, "t42", "f2", Medicament.CodeClasseATC, True, False)
                    Medicament.LibelleClasseSemp = SelChampAvecF0(db_med, "t14", "f1", Medicament.CodeClasseSemp, True, False)

                    ' The specialty's generic group comes from its t3f row with relation type 7 or
                    ' lower; the t1c left join supplies the equivalence comment.
                    rs_indirect = SqlSelect(db_med, "( ( t3f  inner join t4b on t3f.f1 = t4b.f0 ) left join t1c on t3f.f3 = t1c.f0 )", "( t3f.f0 = '" & Medicament.CodeSpecialiteGlobal & "' ) AND ( t3f.f2 <=7 )", "", "t4b.fs , t3f.* , t1c.* ", "", "", 0, False)

                    If rs_indirect.RecordCount > 1 Then
                        StopDev("MajSpecialiteMedicament: +" & Medicament.LibelleMed & " - CodeSpecialiteGlobal: " & Medicament.CodeSpecialiteGlobal & " plusieurs fois dans t3f")
                    End If
                    If rs_indirect.RecordCount > 0 Then
                        ' A group code already on the record that differs from the database is
                        ' reported, and the database value then replaces it.
                        If Medicament.CodeGroupeGenerique <> "" And (Medicament.CodeGroupeGenerique <> rs_indirect.Fields("t3f.f1").Value) Then
                            StopDev("MajSpecialiteMedicament: +" & Medicament.LibelleMed & " - CodeGroupeGenerique: " & Medicament.CodeGroupeGenerique & " déja initialisé dans uv avec valeur différente")
                        End If
                        Medicament.CodeGroupeGenerique = rs_indirect.Fields("t3f.f1").Value
                        Medicament.LibelleGroupeGenerique = rs_indirect.Fields("fs").Value
                        Medicament.NumRelationGenerique = rs_indirect.Fields("f2").Value
                        Medicament.LibelleRelationGenerique = ""
                        ' Relation 1 is labelled "Princeps", 6 "Générique" and 7 "Substituable";
                        ' any other number leaves the label empty.
                        Select Case Medicament.NumRelationGenerique
                            Case 1
                                Medicament.LibelleRelationGenerique = "Princeps"
                            Case 6
                                Medicament.LibelleRelationGenerique = "Générique"
                            Case 7
                                Medicament.LibelleRelationGenerique = "Substituable"
                        End Select
                        Medicament.CommentaireEquivalenceGenerique = DeCompresseChaine(rs_indirect.Fields("t1c.f1").Value)
                        Medicament.CommentaireParticipationGenerique = ConvSgmlTxt(DeCompresseChaine(rs_indirect.Fields("f5").Value), 0, 0)
                        Medicament.DateMajGenerique = RemplaceNull(rs_indirect.Fields("fc").Value, "")

                        ' Recherche de la spécialité référente
                        j_rsSmr = SqlSelect(db_med, "t3f inner join t4b on t3f.f0 = t4b.f0 ", "( t3f.f1 = '" & Medicament.CodeGroupeGenerique & "' ) AND ( t3f.f2 = 1 ) and (t4b.fretire = 0)", "", "t4b.fs , t3f.*", "", "", 0, False)
                        If j_rsSmr.RecordCount > 1 Then
                            StopDev("MajSpecialiteMedicament: +" & Medicament.LibelleMed & " - CodeGroupeGenerique: " & Medicament.CodeGroupeGenerique & " à plusieurs référents dans t3f")
                        End If
                        If j_rsSmr.RecordCount > 0 Then
                            If Medicament.CodeSpecialiteGlobalReferent <> "" And (Medicament.CodeSpecialiteGlobalReferent <> j_rsSmr.Fields("f0").Value) Then
                                StopDev("MajSpecialiteMedicament: +" & Medicament.LibelleMed & " - CodeSpecialiteGlobalReferent: " & Medicament.CodeSpecialiteGlobalReferent & " déja initialisé dans uv avec valeur différente")
                            End If
                            Medicament.CodeSpecialiteGlobalReferent = j_rsSmr.Fields("f0").Value
                            Medicament.LibelleMedReferent = j_rsSmr.Fields("fs").Value
                        Else
                            ' No active referent: a referent already on the record is reported,
                            ' then both referent fields are cleared.
                            If Medicament.CodeSpecialiteGlobalReferent <> "" Then
                                StopDev("MajSpecialiteMedicament: +" & Medicament.LibelleMed & " - CodeSpecialiteGlobalReferent: " & Medicament.CodeSpecialiteGlobalReferent & " déja initialisé dans uv avec valeur différente")
                            End If
                            Medicament.CodeSpecialiteGlobalReferent = ""
                            Medicament.LibelleMedReferent = ""
                        End If
                        j_rsSmr.Close()
                        j_rsSmr = Nothing
                    Else
                        ' Without a generic group, every generic field is cleared and the
                        ' specialty becomes its own referent, so the SMR query below uses the
                        ' specialty's own code.
                        If Medicament.CodeGroupeGenerique <> "" Then
                            StopDev("MajSpecialiteMedicament: +" & Medicament.LibelleMed & " - CodeGroupeGenerique: " & Medicament.CodeGroupeGenerique & " déja initialisé dans uv avec valeur différente")
                        End If
                        Medicament.CodeGroupeGenerique = ""
                        Medicament.LibelleGroupeGenerique = ""
                        Medicament.NumRelationGenerique = 0
                        Medicament.LibelleRelationGenerique = ""
                        Medicament.CommentaireEquivalenceGenerique = ""
                        Medicament.CommentaireParticipationGenerique = ""
                        Medicament.DateMajGenerique = ""
                        ' Recherche de la spécialité référente

                        Medicament.CodeSpecialiteGlobalReferent = Medicament.CodeSpecialiteGlobal
                        Medicament.LibelleMedReferent = ""
                    End If
                    rs_indirect.Close()
                    rs_indirect = Nothing

                    ' les SMR    On prend d'abord l'ASMR  A majeure indique amélioration CLINIQUE
                    strReq = " FROM"
                    strReq = strReq & "  ( t3c"
                    strReq = strReq & " inner JOIN t3e ON ( t3c.f3 = t3e.f0 ) )"

                    rs_indirect = SqlSelect(db_med, strReq, "t3c.f1 = '" & Medicament.CodeSpecialiteGlobalReferent & "'", "", "", "", "", 0, False)

                    ' The Smr array is resized only when rows exist; with no rows the array and
                    ' its contents from the caller stay as they were.
                    If rs_indirect.RecordCount > 0 Then
                        ReDim Medicament.Smr(rs_indirect.RecordCount - 1)
                    End If
                    For _i_BoucleClasseInteraction = 0 To rs_indirect.RecordCount - 1
                        With Medicament.Smr(_i_BoucleClasseInteraction)
                            .FlgValide = True
                            .NumSmr = rs_indirect.Fields("t3c.f0").Value
                            ' "S" gives "SMR", "A" gives "ASMR", and any other value gives a
                            ' visible placeholder instead of an error.
                            If rs_indirect.Fields("t3c.f2").Value = "S" Then
                                .Indication = "SMR"
                            ElseIf rs_indirect.Fields("t3c.f2").Value = "A" Then
                                .Indication = "ASMR"
                            Else
                                .Indication = "?????"
                            End If
                            .niveau = rs_indirect.Fields("t3e.f1").Value
                            .LibelleNiveau = rs_indirect.Fields("t3e.f2").Value
                            .IndicationHas = DeCompresseChaine(rs_indirect.Fields("f4").Value)
                            ' Only a trailing CRLF is removed here; unlike the interaction
                            ' definitions, a trailing period is kept.
                            If Len(.IndicationHas) > 1 Then
                                If Right(.IndicationHas, 2) = vbCrLf Then
                                    .IndicationHas = Left(.IndicationHas, Len(.IndicationHas) - 2)
                                End If
                            End If
                            .DateSmr = rs_indirect.Fields("f5").Value
                            .Url = rs_indirect.Fields("f6").Value
                            .Etat = rs_indirect.Fields("f7").Value
                            .Note = RemplaceNull(rs_indirect.Fields("f8").Value, "")
                        End With
                        rs_indirect.MoveNext()
                    Next
                    rs_indirect.Close()
                    rs_indirect = Nothing


                    ' Lecture des Qualificatifs
                    Medicament.Qualificatifs = RemplaceNull(rs.Fields("f9").Value, 0)
                    Medicament.LibelleQualificatifs = ""
                    If (Medicament.Qualificatifs And 1) <> 0 Then
                        Medicament.LibelleQualificatifs = Medicament.LibelleQualificatifs & "Réservé aux adultes   "
                    End If
                    If (Medicament.Qualificatifs And 2) <> 0 Then
                        Medicament.LibelleQualificatifs = Medicament.LibelleQualificatifs & "Déconseillé aux jeunes enfants   "
                    End If
                    If (Medicament.Qualificatifs And 4) <> 0 Then
                        Medicament.LibelleQualificatifs = Medicament.LibelleQualificatifs & "Déconseillé aux nourissons   "
                    End If
                    If (Medicament.Qualificatifs And 8) <> 0 Then
                        Medicament.LibelleQualificatifs = Medicament.LibelleQualificatifs & "Déconseillé aux nouveaux-nés   "
                    End If

                    ' Sections are built per product; Val skips any product code whose numeric
                    ' value is 0, such as a code that does not start with digits.
                    For i_iBoucleProduit = 0 To Medicament.NbProduit - 1
                        With Medicament.produit(i_iBoucleProduit)
                            If Val(.CodeProduit) > 0 Then
                                .NbSection = 0
                                rs_indirect = rRechercheSubstancesDansProduit(.CodeProduit)
                                For y As Short = 0 To rs_indirect.RecordCount - 1
                                    ' A new section starts whenever t07.f1 differs from the last
                                    ' section's code, so this relies on rows of one section
                                    ' arriving together. For example, section codes A, A, B, A
                                    ' give three sections, with A split in two.
                                    If .NbSection = 0 Then
                                        bNouvelleSection = True
                                    Else
                                        bNouvelleSection = (.Section(.NbSection - 1).CodeSection <> rs_indirect.Fields("t07.f1").Value)
                                    End If
                                    If bNouvelleSection Then
                                        ReDim Preserve .Section(.NbSection)
                                        With .Section(.NbSection)
                                            .NbSubstance = 0
                                            .CodeSection = rs_indirect.Fields("t07.f1").Value
                                            .CodeLibelleSection = rs_indirect.Fields("t08.f2").Value
                                            .LibelleSection = DeCompresseChaine(rs_indirect.Fields("t1c.f1").Value)
                                            .FlgUniteprise = rs_indirect.Fields("t08.f3").Value
                                            .FlgQuantite = rs_indirect.Fields("t08.f4").Value
                                            ' Quantity and its unit are read only when the
                                            ' section's FlgQuantite is set; otherwise they keep
                                            ' their previous values.
                                            If .FlgQuantite Then
                                                .Quantite = RemplaceNull(rs_indirect.Fields("t08.f5").Value, 0)
                                                .NumUniteQuantite = RemplaceNull(rs_indirect.Fields("t08.f6").Value, 0)
                                                .UniteQuantite = LectureUniteParNum(.NumUniteQuantite)
                                            End If
                                            .QuantiteSpecifique = RemplaceNull(rs_indirect.Fields("f7").Value, 0)
                                            .NumUniteQuantiteSpecifique = RemplaceNull(rs_indirect.Fields("t08.f8").Value, 0)
                                            .UniteQuantiteSpecifique = LectureUniteParNum(.NumUniteQuantiteSpecifique)
                                            .ValeurCalorique = RemplaceNull(rs_indirect.Fields("f9").Value, 0)
                                            .numUniteValeurCalorique = RemplaceNull(rs_indirect.Fields("fA").Value, 0)
                                            .UniteValeurCalorique = LectureUniteParNum(.numUniteValeurCalorique)
                                            .CodeNature = rs_indirect.Fields("t08.fB").Value
                                        End With

                                        .NbSection = .NbSection + 1
                                    End If
                                    ' The substance always goes into the last section, which is
                                    ' either the one just created or the one matching the current
                                    ' row.
                                    With .Section(.NbSection - 1)
                                        ReDim Preserve .substance(.NbSubstance)
                                        With .substance(.NbSubstance)
                                            .CodeSubstance = rs_indirect.Fields("t07.f2").Value
                                            .QuantiteSubstance = RemplaceNull(rs_indirect.Fields("t07.f4").Value, 0)

                                            .NumUniteQuantiteSubstance = RemplaceNull(rs_indirect.Fields("t07.f5").Value, 0)
                                            .UniteQuantiteSubstance = LectureUniteParNum(.NumUniteQuantiteSubstance)
                                            .LibelleSubstance = rs_indirect.Fields("t27.f2").Value
                                        End With

                                        .NbSubstance = .NbSubstance + 1
                                    End With
                                    rs_indirect.MoveNext()
                                Next
                                rs_indirect.Close()
                                rs_indirect = Nothing
                            End If
                        End With
                        ' For a DCI, only the first product gets its sections built.
                        If Medicament.FlgSpecialiteDCI Then Exit For
                    Next
                End If
            End If

            ' When rs and rs_direct are the same object it is closed once; otherwise both are
            ' closed. This also runs when the main row count was not 1.
            If rs Is rs_direct Then
                rs_direct.Close()
            ElseIf Not rs Is Nothing Then
                rs.Close()
                rs_direct.Close()
            End If

            ' All changes queued with SqlAjout are written in one update of the specialty's t4b
            ' row, and only when at least one value differed.
            If k_bChangement Then
                SqlUpdate(db_med, "t4b", "t4b.f0 = '" & Medicament.CodeSpecialiteGlobal & "'", 0, False)
            End If
            ' Set on every successful path, including the placeholder codes below.
            Medicament.FlgMedEnVersion8 = True
            Return True


        ElseIf Len(Medicament.CodeSpecialiteGlobal) = 1 Or Medicament.CodeSpecialiteGlobal = "000000" Then
            Medicament.FlgMedEnVersion8 = True
            Return True
        Else
            ' Any other code, for example "000001" or a code of another length, is reported and
            ' the function returns False.
            StopDev("Erreur MajSpecialiteDansMedicament: " & Medicament.CodeSpecialiteGlobal)
            Exit Function
        End If

' Reached only through On Error. It reports the error number and text and returns False; pending
' SqlAjout values are not written because SqlUpdate is never reached.
ErreurFonction:
        StopDev("Erreur MajSpecialiteDansMedicament: " & Err.Number & "   " & Err.Description)
        Exit Function

    End Function
End Class
