' Converts stored data to the version 8 formats and supplies the encoders and decoders that this
' conversion relies on. The table migrations open the local base and the medicine base, remap old
' medicine numbers through the "cor" correspondence table and rebuild columns, then close
' recordsets before their databases. The prescription and prohibition updates decode "¤" strings
' with the old decoders and re-encode them in the new format. Each decoder reads a leading version
' number, then its fields in order. When FlgControleDecomp is set, it re-encodes the result and
' compares it with the input.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DAO
Imports Teleservices.BaseUtil
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms

Partial Module BBasFrmOrdonnance


    '-------------------------------------------------------
    '<UDF_Name>MAJV8MedPosologie</UDF_Name>
    '-------------------------------------------------------
    Public Sub MajV8MedPosologie(ByVal NomBase As String)

        Dim Db As Database = Nothing
        Dim RsPos As Recordset = Nothing
        Dim dbMed As Database = Nothing
        Dim rsMedCor As Recordset = Nothing
        Dim sPosoV7 As String
        Dim Medoc As TypeMedicament : Medoc.Initialize()

        'Redimensionnement de la table posologie
        AjouteChamp_NomBase(NomBase, "med_posologie", "NumMed", 4, Nothing, 0)

        OuvertureBase(Db, NomBase,)
        OuvertureTable(Db, RsPos, "Med_posologie")

        OuvertureBase(dbMed, NomCompletBaseMed,)
        OuvertureTable(dbMed, rsMedCor, "cor")
        ' Selecting the "num" index lets Seek find the correspondence row by the old medicine
        ' number stored in num_med.
        IndexEnr(rsMedCor, "num")

        ' Patient is not declared in this routine, so this replaces a shared value; a blank
        ' patient is then passed to each medicine load.
        Patient = New TypePatient
        Patient.Initialize()

        Do Until RsPos.EOF
            ' Only posologies starting with "|" are treated as old-format strings; every other row
            ' is left as it is.
            If VB.Left(RsPos("posologie").Value, 1) = "|" Then

                rsMedCor.Seek("=", RsPos.Fields("num_med").Value)
                ' Old numbers 0 and 1 mean no medicine. The row is kept with nummed 0 and an empty
                ' posology, and the Seek result above is ignored.
                If RsPos("num_med").Value <= 1 Then
                    EditEnr(RsPos)
                    RsPos("nummed").Value = 0
                    RsPos("posologie").Value = ""
                    UpdateEnr(RsPos)
                Else
                    ' An old number missing from the correspondence table causes the posology row
                    ' to be deleted.
                    If rsMedCor.NoMatch Then
                        DeleteEnr(RsPos)
                    Else
                        ' A mapped number of 1 or less counts as no version 8 equivalent, and the
                        ' row is deleted in the Else branch.
                        If rsMedCor("nummedv8").Value > 1 Then

                            Medoc = TransfertMedicamentBaseMemoire(rsMedCor("nummedv8").Value, Patient, 0)
                            ' If the reloaded medicine is not valid, the row is left untouched and
                            ' keeps its old "|" posology.
                            If Medoc.FlgValide Then
                                sPosoV7 = RsPos("posologie").Value
                                ' The old string is decoded into the medicine's posology and
                                ' converted to the new model. The comment is restored from com_med
                                ' before the result is re-encoded with "¤" and saved with the new
                                ' medicine number.
                                DecompAncPoso(sPosoV7, Medoc.Posologie)
                                PassageNouvellePosologie(Medoc.Posologie, Medoc)
                                Medoc.Posologie.ComMed = RsPos("com_med").Value
                                sPosoV7 = CompPosologie(Medoc.Posologie, "¤")
                                EditEnr(RsPos)
                                RsPos("nummed").Value = rsMedCor("nummedv8").Value
                                RsPos("posologie").Value = sPosoV7
                                UpdateEnr(RsPos)
                            End If
                        Else
                            DeleteEnr(RsPos)
                        End If
                    End If
                End If
            End If
            RsPos.MoveNext()

            ' DoEvents handles pending messages during a long table walk, and the wait cursor is
            ' set again on each pass.
            Application.DoEvents()
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Loop

        RsPos.Close()
        RsPos = Nothing
        rsMedCor.Close()
        rsMedCor = Nothing

        Db.Close()
        Db = Nothing
        dbMed.Close()
        dbMed = Nothing

        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    '-------------------------------------------------------
    '<UDF_Name>MAJV8Traitant</UDF_Name>
    '-------------------------------------------------------
    Public Sub MajV8Traitant(ByVal NomBase As String)

        Dim Db As Database = Nothing
        Dim rsBTraitant As Recordset = Nothing
        Dim Medoc As TypeMedicament : Medoc.Initialize()

        'Redimensionnement de la table traitants
        If Not TestPresenceTable_NomBase(NomBase, "pat_b_traitant") Then StopDev("")
        ' A temporary NumIdentification column receives a copy of every Num_Identification value
        ' before the original column is dropped.
        AjouteChamp_NomBase(NomBase, "pat_b_traitant", "NumIdentification", 10, 20, "")

        OuvertureBase(Db, NomBase,)

        OuvertureTable(Db, rsBTraitant, "pat_b_traitant")
        Do Until rsBTraitant.EOF
            EditEnr(rsBTraitant)
            rsBTraitant("numidentification").Value = rsBTraitant("num_identification").Value
            UpdateEnr(rsBTraitant)
            rsBTraitant.MoveNext()
        Loop
        rsBTraitant.Close()
        rsBTraitant = Nothing

        ' The order matters: the old column is dropped only after the copy, then re-created with
        ' the same parameters as the temporary column. Dropping it earlier would lose the
        ' identifiers.
        SupprimeChamp(Db, "pat_b_traitant", "Num_Identification")

        AjouteChamp(Db, "pat_b_traitant", "Num_Identification", 10, 20, "")

        ' The table is reopened because its columns changed after the first recordset was closed.
        ' This pass copies the values back, and then the temporary column is removed.
        OuvertureTable(Db, rsBTraitant, "pat_b_traitant")
        Do Until rsBTraitant.EOF
            EditEnr(rsBTraitant)
            rsBTraitant("num_identification").Value = rsBTraitant("numidentification").Value
            UpdateEnr(rsBTraitant)
            rsBTraitant.MoveNext()
        Loop
        rsBTraitant.Close()
        rsBTraitant = Nothing

        SupprimeChamp(Db, "pat_b_traitant", "NumIdentification")

        Db.Close()
        Db = Nothing

    End Sub
    '-------------------------------------------------------
    '<UDF_Name>MajV8MedCache</UDF_Name>
    '-------------------------------------------------------
    Public Sub MajV8MedCache(ByRef NomBaseLoc As String)

        Dim Db As Database = Nothing
        Dim RsClasse As Recordset = Nothing
        Dim dbMed As Database = Nothing
        Dim rsMedCor As Recordset = Nothing
        Dim Medoc As TypeMedicament : Medoc.Initialize()

        ' As for the posology table, the NumMed column is created before the table is opened.
        AjouteChamp_NomBase(NomBaseLoc, "cache_base", "NumMed", 4, Nothing, 0)

        OuvertureBase(Db, NomBaseLoc,)
        OuvertureTable(Db, RsClasse, "Cache_base")

        OuvertureBase(dbMed, NomCompletBaseMed,)
        OuvertureTable(dbMed, rsMedCor, "cor")
        IndexEnr(rsMedCor, "num")

        Do Until RsClasse.EOF
            ' Only class 12 rows are kept and remapped; rows of any other class are deleted in the
            ' Else branch below.
            If RsClasse("num_classe").Value = 12 Then
                rsMedCor.Seek("=", RsClasse.Fields("num_tb"))
                ' num_tb values of 1 or less, and the value 100000, are kept with nummed 0 and are
                ' not looked up.
                If RsClasse.Fields("num_tb").Value <= 1 Or RsClasse.Fields("num_tb").Value = 100000 Then
                    EditEnr(RsClasse)
                    RsClasse("nummed").Value = 0
                    UpdateEnr(RsClasse)
                Else
                    If rsMedCor.NoMatch Then
                        DeleteEnr(RsClasse)
                    Else
                        ' Unlike the posology migration, a mapped number of 1 or less leaves the
                        ' cache row unchanged instead of deleting it.
                        If rsMedCor("nummedv8").Value > 1 Then
                            EditEnr(RsClasse)
                            RsClasse("nummed").Value = rsMedCor("nummedv8").Value
                            UpdateEnr(RsClasse)
                        End If
                    End If
                End If
            Else
                DeleteEnr(RsClasse)
            End If
            RsClasse.MoveNext()
        Loop

        RsClasse.Close()
        RsClasse = Nothing
        rsMedCor.Close()
        rsMedCor = Nothing

        Db.Close()
        Db = Nothing

        dbMed.Close()
        dbMed = Nothing

    End Sub
    '-------------------------------------------------------
    '<UDF_Name>MajOrdonnanceEnVersion8</UDF_Name>
    '-------------------------------------------------------
    Public Sub MajOrdonnanceEnVersion8(ByRef Ordonnance As TypeOrdonnance, ByRef patient As TypePatient)

        Dim nummed As Short
        Dim mednouv As TypeMedicament : mednouv.Initialize()

        ' Mise a jour generale des ordonnances
        For nummed = 0 To Ordonnance.NbMedicament - 1

            With Ordonnance.Medicament(nummed)
                ' Only entries not yet flagged as version 8 and numbered above 1 are converted. An
                ' ordonnance with zero medicines skips the loop.
                If Not .FlgMedEnVersion8 And .NumMed > 1 Then
                    ' The medicine is reloaded from the base by number and receives the old
                    ' posology. That posology is converted using the old entry, and the reloaded
                    ' medicine then replaces the whole entry.
                    mednouv = TransfertMedicamentBaseMemoire(.NumMed, patient, 0)
                    mednouv.Posologie = .Posologie
                    PassageNouvellePosologie(mednouv.Posologie, Ordonnance.Medicament(nummed))
                    'un medicament par substitutio est en version 8
                    ' mais le medicament prod n'a pas été converti en version 8
                    MajMedicament(mednouv, patient)
                    Ordonnance.Medicament(nummed) = mednouv
                End If
            End With

        Next nummed


    End Sub

    '-------------------------------------------------------
    '<UDF_Name>MAJOrdoVersion8</UDF_Name>
    '-------------------------------------------------------
    Public Sub MajOrdoVersion8(ByRef r As Recordset, Optional ByVal FlgForceEnVersion8 As Boolean = False)

        Dim Ordonnance As TypeOrdonnance
        Dim sOrdo As String

        ' The stored result is decompressed only to test its first character. Records that do not
        ' start with "¤" are not rewritten.
        If VB.Left(DeCompresseChaine(r("resultat").Value), 1) = "¤" Then

            ' Decoding uses the shared Patient and may force version 8 conversion when
            ' FlgForceEnVersion8 is set.
            DecompAncOrdo(r, Ordonnance, Patient, FlgForceEnVersion8)
            sOrdo = CompOrdo(Ordonnance, "¤")
            ' The length is measured on the uncompressed text. Longer results go through the
            ' recordset. Shorter ones go through an SQL update of docu_data in db_docu, keyed on
            ' the num of r, so r is expected to hold a row of that table.
            If VB.Len(sOrdo) > 60000 Then
                EditEnr(r)
                r("resultat").Value = CompresseChaine(sOrdo, FlgCompresseTexteDeDocuData)
                UpdateEnr(r)
            Else
                SQL.SqlInit()
                SQL.SqlAjout("resultat", CompresseChaine(sOrdo, FlgCompresseTexteDeDocuData), False)
                SQL.SqlUpdate(db_docu, "docu_data", "num = " & r("num").Value, 0, False)
            End If

        End If

    End Sub
    '-------------------------------------------------------
    '<UDF_Name>MAJInterditVersion8</UDF_Name>
    '-------------------------------------------------------
    Public Sub MajInterditVersion8(ByVal sInterdit As String, ByRef patient As TypePatient)

        ' Only "¤" strings are converted. Decoding fills patient, and the text is rebuilt from
        ' patient and written to the patient_data row for patient.NumPatient. sInterdit is ByVal,
        ' so the caller's string stays the same.
        If VB.Left(sInterdit, 1) = "¤" Then
            DecompAncInterdit(sInterdit, patient)
            sInterdit = CompInterditPatient(patient, "¤")
            SQL.SqlInit()
            SQL.SqlAjout("Interdit", sInterdit, False)
            SQL.SqlUpdate(db_pat, "patient_data", "num = " & patient.NumPatient, 0, False)
        End If

    End Sub
    '-------------------------------------------------------
    '<UDF_Name>DecompSubstance</UDF_Name>
    '-------------------------------------------------------
    Public Sub DecompSubstance(ByRef sSubstance As String, ByRef substance As TypeSubstance)

        ' The error trap is installed only outside dev mode, so in dev mode errors are raised
        ' where they occur.
        If FlgDev = False Then On Error GoTo BugDecomp

        ' The reset means that any field not read by a given version keeps its default value.
        substance = RazSubstance()

        ' Extr and ExtrNum are called again and again on this copy to take successive fields. The
        ' copy is consumed, while sSubstance stays intact for the check at the end.
        Dim sDeCompSubstance As String : sDeCompSubstance = sSubstance

        Select Case ExtrNum(sDeCompSubstance, 0)

            Case 1

                substance.CodeSubstance = Extr(sDeCompSubstance)
                substance.LibelleSubstance = Extr(sDeCompSubstance)
                ' Version 1 stores an extra field here, which is read and discarded to keep the
                ' following fields aligned.
                Extr(sDeCompSubstance) ' Ancien codework
                substance.QuantiteSubstance = ExtrNum(sDeCompSubstance)
                DecompUnite(Extr(sDeCompSubstance), substance.UniteQuantiteSubstance)
                substance.NumUniteQuantiteSubstance = substance.UniteQuantiteSubstance.NumUnite

            Case 2
                substance.CodeSubstance = Extr(sDeCompSubstance)
                substance.LibelleSubstance = Extr(sDeCompSubstance)
                ' In version 2 the unit number comes before the quantity, and the unit is looked
                ' up by number through the vidal interface instead of being decoded from a nested
                ' string.
                substance.NumUniteQuantiteSubstance = ExtrNum(sDeCompSubstance)
                substance.QuantiteSubstance = ExtrNum(sDeCompSubstance)
                substance.UniteQuantiteSubstance = vidal.interface_vidal.LectureUniteParNum(substance.NumUniteQuantiteSubstance)

                '0 -> version actuelle
            Case 3

            ' Version 3 falls through without reading anything, which leaves the reset substance.
            ' Any other version number is reported through StopDev.
            Case Else
                StopDev("Erreur Case dans DecompSubstance: " & ExtrNum(sDeCompSubstance, 0))

        End Select

' The label is reached both after normal decoding and after a trapped error, so the check below
' runs in both cases.
BugDecomp:

        If FlgControleDecomp = True Then
            ' The substance is re-encoded with the input's first character as separator, and any
            ' difference from the original string is reported.
            stopdevDifferenceString(sSubstance, CompSubstance(substance, Left(sSubstance, 1)))
        End If

    End Sub

    '-------------------------------------------------------
    '<UDF_Name>DeCompProduit</UDF_Name>
    '-------------------------------------------------------
    Public Sub DeCompProduit(ByRef sProduit As String, ByRef produit As TypeProduit)

        If FlgDev = False Then On Error GoTo BugDecomp

        produit = RazProduit()

        Dim sDeCompProduit As String : sDeCompProduit = sProduit

        ' Only version 1 exists for products: a code followed by a label.
        Select Case ExtrNum(sDeCompProduit, 0)

            Case 1

                produit.CodeProduit = Extr(sDeCompProduit)
                produit.LibelleProduit = Extr(sDeCompProduit)

            Case Else
                StopDev("Erreur Case dans DeCompProduit: " & ExtrNum(sDeCompProduit, 0))

        End Select

BugDecomp:

        If FlgControleDecomp = True Then
            ' This is the same round-trip check as for substances, comparing the re-encoded
            ' product with the input string.
            stopdevDifferenceString(sProduit, CompProduit(produit, Left(sProduit, 1)))
        End If

    End Sub
    '-------------------------------------------------------
    '<UDF_Name>CompUnite</UDF_Name>
    '-------------------------------------------------------
    Function CompUnite(ByRef unite As TypeUnite, ByRef sep As String) As String

        ' The layout is the separator, version 1, then the unit fields, with a trailing separator.
        ' With "¤" the result starts "¤1¤" followed by NumUniteReference, FlgValide, the labels,
        ' NumUnite, OrdreGrandeur and Symbole.
        CompUnite = sep & 1 & sep & unite.NumUniteReference & sep & unite.FlgValide & sep & unite.libelle & sep & unite.libellePluriel & sep & unite.NumUnite & sep & unite.OrdreGrandeur & sep & unite.Symbole & sep

    End Function
    '-------------------------------------------------------
    '<UDF_Name>GetInfosUnitePosoDuree</UDF_Name>
    '-------------------------------------------------------
    Sub getInfosUnitePosoDuree(ByRef unite As TypeUnite, ByVal numUnite As Integer)

        Dim rs As Recordset
        ' The PosoDuree row is selected by number. StopDev is called unless exactly one row is
        ' found, and fields are copied only when a row exists. UniteJour becomes OrdreGrandeur
        ' unchanged.
        rs = SQL.SelEnrNum(db_med, "PosoDuree", numUnite)
        If rs.RecordCount <> 1 Then StopDev("")

        If rs.RecordCount > 0 Then
            unite.NumUnite = rs.Fields("num").Value
            unite.libelle = rs.Fields("nom_edition").Value
            unite.OrdreGrandeur = rs.Fields("UniteJour").Value
        End If

        rs.Close() : rs = Nothing
    End Sub
    '-------------------------------------------------------
    '<UDF_Name>GetInfosUnitePosoFrequence</UDF_Name>
    '-------------------------------------------------------
    'On cherche les informations dans la table medicale liee a cette UDF
    Sub getInfosUnitePosoFrequence(ByRef unite As TypeUnite, ByVal numUnite As Integer)

        Dim rs As Recordset = SQL.SelEnrNum(db_med, "PosoFrequence", numUnite)
        If rs.RecordCount <> 1 Then StopDev("")

        ' Units numbered 1 or below are not filled, even when a row is found.
        If rs.RecordCount > 0 And numUnite > 1 Then
            unite.NumUnite = rs.Fields("num").Value
            unite.libelle = rs.Fields("nom_edition").Value
            ' OrdreGrandeur is the inverse of UniteJour and is rounded to the nearest integer only
            ' when above 1. For example, 0.25 gives 4, 0.3 gives 3.33 and Int(3.83) = 3, and 2
            ' gives 0.5, which is kept.
            unite.OrdreGrandeur = 1 / rs.Fields("UniteJour").Value
            If unite.OrdreGrandeur > 1 Then unite.OrdreGrandeur = Int(unite.OrdreGrandeur + 0.5)
            unite.FlgAvecUnite = rs.Fields("FlgAvecUnite").Value
        End If
        rs.Close() : rs = Nothing

    End Sub
    '-------------------------------------------------------
    '<UDF_Name>PosoExiste</UDF_Name>
    '-------------------------------------------------------
    Function posoExiste(ByVal posoId As Integer) As Boolean
        ' Returns the flgAvecUnite value of the PosoFrequence row numbered posoId, so an existing
        ' row with that flag false also gives False.
        posoExiste = SQL.SelChampAvecNum(db_med, "PosoFrequence", "flgAvecUnite", posoId)
    End Function
    '-------------------------------------------------------
    '<UDF_Name>CompPosologieSemp</UDF_Name>
    '-------------------------------------------------------
    Function CompPosologieSemp(ByRef PosologieSemp As TypePosologieSemp, ByRef sep As String) As String

        ' Output is always written as version 3, and the field order matches the version 3 branch
        ' of DeCompPosologieSemp.
        CompPosologieSemp = sep & 3 & sep

        CompPosologieSemp = CompPosologieSemp & PosologieSemp.FlgValide & sep & PosologieSemp.NumPosologieSemp & sep & PosologieSemp.FlgPosoFixe & sep & PosologieSemp.TypePosoSemp_Renamed & sep

        ' Nested arrays use SepSuivant(sep), so their inner separators differ from the outer one
        ' and each array reads back as a single field.
        CompPosologieSemp = CompPosologieSemp & CompTableauEpp(PosologieSemp.NbEpp, PosologieSemp.Epp, SepSuivant(sep)) & sep

        CompPosologieSemp = CompPosologieSemp & CompTableauVoie(PosologieSemp.NbVoieSEmp, PosologieSemp.VoieSemp, SepSuivant(sep)) & sep

        CompPosologieSemp = CompPosologieSemp + CompTableauPosoSemp(PosologieSemp.PosoSemp, SepSuivant(sep)) + sep

    End Function

    '-------------------------------------------------------
    '<UDF_Name>DecompPosologieSemp</UDF_Name>
    '-------------------------------------------------------
    Sub DeCompPosologieSemp(ByRef sPosologieSemp As String, ByRef PosologieSemp As TypePosologieSemp)

        ' Unlike the other decoders, this one traps errors even in dev mode.
        On Error GoTo BugDeCompPosologieSemp

        PosologieSemp = RazPosologieSemp()

        Dim sPosologieSempLoc As String : sPosologieSempLoc = sPosologieSemp
        Dim numero As Short
        Dim s As String

        Select Case ExtrNum(sPosologieSempLoc, 0)

            Case 1

                ' on remet le separateur pour qu'il soit lu dans les tableaux
                sPosologieSempLoc = sPosologieSempLoc & Left(sPosologieSemp, 1)

                GoTo PosoSemp

            Case 2
PosoSemp:
                PosologieSemp.FlgValide = ExtrBool(sPosologieSempLoc, 0)
                PosologieSemp.NumPosologieSemp = ExtrNum(sPosologieSempLoc, 0)
                PosologieSemp.FlgPosoFixe = ExtrBool(sPosologieSempLoc, 0)
                DeCompTableauEpp(Extr(sPosologieSempLoc, 0), PosologieSemp.NbEpp, PosologieSemp.Epp)
                DeCompTableauVoie(Extr(sPosologieSempLoc, 0), PosologieSemp.NbVoieSEmp, PosologieSemp.VoieSemp)
                ' Versions 1 and 2 store nine PosoSemp entries as separate fields, with the type
                ' last. Version 3 moves the type to fourth place and stores the entries as one
                ' nested array.
                For numero = 0 To 8
                    DeCompPosoSemp(Extr(sPosologieSempLoc, 0), PosologieSemp.PosoSemp(numero))
                Next numero
                PosologieSemp.TypePosoSemp_Renamed = Extr(sPosologieSempLoc)

                'teste la nouveau type de posologie semp
            Case 3
                PosologieSemp.FlgValide = ExtrBool(sPosologieSempLoc)
                PosologieSemp.NumPosologieSemp = ExtrNum(sPosologieSempLoc)
                PosologieSemp.FlgPosoFixe = ExtrBool(sPosologieSempLoc)
                PosologieSemp.TypePosoSemp_Renamed = Extr(sPosologieSempLoc)
                DeCompTableauEpp(Extr(sPosologieSempLoc, 0), PosologieSemp.NbEpp, PosologieSemp.Epp)
                DeCompTableauVoie(Extr(sPosologieSempLoc, 0), PosologieSemp.NbVoieSEmp, PosologieSemp.VoieSemp)
                DeCompTableauPosoSemp(Extr(sPosologieSempLoc, 0), PosologieSemp.PosoSemp)

            Case Else
                s = ""
                ' An unknown version stops with an empty message and leaves the reset value.
                StopDev(s)
        End Select

BugDeCompPosologieSemp:
        'affiche l'erreur en mode dev
        If FlgControleDecomp = True Then
            ' The result is re-encoded as version 3, so older inputs differ from their re-encoding
            ' and are reported when the check is enabled.
            stopdevDifferenceString(sPosologieSemp, CompPosologieSemp(PosologieSemp, Left(sPosologieSemp, 1)))
        End If

    End Sub
End Module
