Option Compare Text
Option Strict Off
Option Explicit On

Imports DAO

Partial Module basbase

    '-------------------------------------------------------------------
    Public Function s_nom_table(ByRef tb As Object) As String

        ' Role:     Libelle de la description du contenu de la valeur d'un champ
        ' Entree:   La table d'enregistrement
        ' Sortie:   Libelle en francais
        Select Case tb.Name

            ' Option Compare Text makes these table-name cases case-insensitive. tb is late-bound,
            ' so Name and the default indexer are resolved at run time.
            Case "patient_data"
                s_nom_table = "le patient"

            Case "consult_data"
                s_nom_table = "la consultation"

            Case "rec_data"
                s_nom_table = "la recette"

            Case "impaye_data"
                ' Only 1 and 2 are named. Any other type_origine value, including 0, is described
                ' as an overpayment.
                Select Case tb("type_origine")

                    Case 1
                        s_nom_table = "la facture"

                    Case 2
                        s_nom_table = "le reliquat"

                    Case Else
                        s_nom_table = "le trop percu"
                End Select

            Case "docu_data"
                Select Case tb("classe")

                    Case 12
                        s_nom_table = "la prescription de médicaments"

                    Case 13
                        s_nom_table = "la prescription de biologie"

                    Case 14
                        s_nom_table = "la prescription de paramédical"

                    Case 16
                        s_nom_table = "la prescription d'imagerie"

                    Case 11
                        s_nom_table = "le courrier envoyé"

                    Case 15
                        s_nom_table = "le courrier recu"

                    Case Else
                        ' An unlisted classe is shown by its number so the message still
                        ' identifies the document.
                        s_nom_table = "Le document de la classe " & tb("classe")
                End Select

            Case "dessin_data"
                s_nom_table = "le document"

            Case "bio_data"
                s_nom_table = "le resultat de biologie"

            Case "image_data"
                s_nom_table = "le resultat d'imagerie"

            Case "dossier_data"
                s_nom_table = "le protocole"

            Case "feuillet_data"
                s_nom_table = "le protocole"

            Case "var_data"
                s_nom_table = "la variable"

            Case Else
                s_nom_table = "l'enregistrement de " & tb.Name
        End Select
        ' Every branch appends the record number, so tb must expose a "num" field even for tables
        ' not listed above.
        s_nom_table = s_nom_table & " n° " & tb("num")

    End Function

    Sub AjouteChamp(ByRef db As DAO.Database,
                           ByVal NomTable As String,
                           ByVal NomChamp As String,
                           ByVal TypeChamp As Short,
                           Optional ByVal TailleChamp As Object = Nothing,
                           Optional ByVal ValeurChamp As Object = Nothing)

        ' Role:     Ajoute un champ dans une table
        ' Entree:   Connection a la base
        '           Table a modifier
        '           Nom du champ supplementaire

        zzzAjouteChamp(db, NomTable, NomChamp, TypeChamp, TailleChamp, ValeurChamp)

    End Sub

    Private Sub zzzAjouteChamp(ByRef db As DAO.Database,
                              ByVal NomTable As String,
                              ByVal NomChamp As String,
                              ByVal TypeChamp As Short,
                              Optional ByVal TailleChamp As Object = Nothing,
                              Optional ByVal ValeurChamp As Object = Nothing)

        ' Role:     Ajoute un champ dans une table
        ' Entree:   Base
        '           Table a modifier
        '           Nom du champ supplementaire
        ' Remarque: La table est refermée

        Dim Message As String
        Dim TbEnr As Recordset
        Dim FgTableExiste As Boolean
        Dim FgChampExiste As Boolean
        Dim TableDef As TableDef
        Dim Champ1 As Field

        TbEnr = Nothing
        ' ------------------------------------------------------
        ' --- Préparation des éventuels messages d'erreurs ---
        ' ------------------------------------------------------
        Message = ""
        Message = Message & "Erreur zzzAjouteChamp: " & vbCrLf
        Message = Message & "   - Base: = " & db.Name & vbCrLf
        Message = Message & "   - Table: = " & NomTable & vbCrLf
        Message = Message & "   - Champ: = " & NomChamp & vbCrLf
        Message = Message & "   - TypeChamp: = " & CStr(TypeChamp) & vbCrLf
        If Not IsNothing(TailleChamp) Then
            Message = Message & "   - TailleChamp: = " & TailleChamp & vbCrLf
        End If
        If Not IsNothing(ValeurChamp) Then
            Message = Message & "   - ValeurChamp: = " & ValeurChamp & vbCrLf
        End If

        Message = Message & vbCrLf

        ' -----------------------------------------------------
        ' --- Si le champ est présent on ajoute pas de champ ---
        ' -----------------------------------------------------
        FgChampExiste = False
        Try
            FgTableExiste = Teleservices.BaseUtil.TestPresenceTable(db, NomTable)
            If FgTableExiste Then
                ' TestPresenceChamp reports False when the field exists but its type or size
                ' differs or it is not Required. Such a field is then rebuilt.
                FgChampExiste = TestPresenceChamp(db, NomTable, NomChamp, TypeChamp, TailleChamp)
            End If
        Catch e As Exception
            MsgBox(e.Message)
        End Try
        ' Only a field with a matching name, type and size that is also Required is left
        ' untouched.
        If FgChampExiste Then Exit Sub

        ' --- Crée la table si pas présente, supprime le champ s'il existe, a partir de ici c'est au point of no return ---
        Try
            ' An existing field with the same name is dropped before being recreated, so the
            ' values it held are lost. From here the table no longer has the old field.
            If FgTableExiste Then SupprimeChamp(db, NomTable, NomChamp)
            If FgTableExiste Then
                TableDef = db.TableDefs(NomTable)
            Else
                TableDef = db.CreateTableDef(NomTable)
            End If

            ' --- Créeation du champ ---
            Champ1 = TableDef.CreateField(NomChamp)
            Champ1.Type = TypeChamp
        Catch e As Exception
            MsgBox(e.Message)
            Exit Sub
        End Try
        ' --- Si taille présente, dimensiones le champ ---
        If Not IsNothing(TailleChamp) Then Champ1.Size = CInt(CShort(TailleChamp))

        ' --- Accepte les chaines de longueur nulles ---
        Try
            ' AllowZeroLength is set only for Text and Memo, because the empty-string default
            ' below would otherwise be refused.
            If TypeChamp = DataTypeEnum.dbText Or TypeChamp = DataTypeEnum.dbMemo Then
                ' (le test echoue pour les versions anciennes d'access)
                Champ1.AllowZeroLength = True
            End If
        Catch e As Exception
            MsgBox(e.Message)
        End Try

        ' --- Obligatoire ---
        Champ1.Required = True
        ' ---- Valeur par defaut -----
        Try
            Select Case Champ1.Type
                Case DataTypeEnum.dbText, DataTypeEnum.dbMemo
                    ' The default is stored as an expression, so an empty text default is written
                    ' as two double-quote characters.
                    Champ1.DefaultValue = Chr(34) & Chr(34)
                Case DataTypeEnum.dbDate
                    Champ1.DefaultValue = "#01/01/1900" & "#"
                Case DataTypeEnum.dbBoolean
                    Champ1.DefaultValue = False
                Case Else
                    ' Every other type gets the expression "0" as its default, including currency
                    ' and numeric types.
                    Champ1.DefaultValue = "0"
            End Select

            ' --- Rafraichit la table de definition ---
            db.TableDefs.Refresh()

            ' --- Ajoute le champ ---
            TableDef.Fields.Append(Champ1)

            ' --- Ajoute la table si elle existe pas ---
            If Not FgTableExiste Then db.TableDefs.Append(TableDef)

            ' --- Rafraichit la table de definition ---
            db.TableDefs.Refresh()
        Catch e As Exception
            MsgBox(e.Message)
        End Try

        ' --- Affecte la valeur par defaut pour tous les enregistrements ---
        Try
            ' Existing rows are rewritten one at a time only when ValeurChamp is given. Otherwise
            ' they keep whatever the engine assigns.
            If Not IsNothing(ValeurChamp) Then
                Teleservices.BaseUtil.OuvertureTable(db, TbEnr, NomTable, 0, False, "")
                Do Until TbEnr.EOF

                    Teleservices.BaseUtil.EditEnr(TbEnr, Nothing)
                    TbEnr.Fields(NomChamp).Value = ValeurChamp
                    Teleservices.BaseUtil.UpdateEnr(TbEnr, False)
                    TbEnr.MoveNext()
                    ' DoEvents keeps the window responsive during long tables, and the wait cursor
                    ' is set again after each call.
                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Loop
                TbEnr.Close()
                TbEnr = Nothing
            End If
        Catch e As Exception
            MsgBox(e.Message)
            If TbEnr IsNot Nothing Then TbEnr.Close()
        End Try

        TbEnr = Nothing
        Champ1 = Nothing
        TableDef = Nothing

    End Sub

    Sub AjouteChamp_NomBase(ByRef NomBase As String,
                            ByRef NomTable As String,
                            ByRef NomChamp As String,
                            ByRef TypeChamp As Short,
                            Optional ByRef TailleChamp As Object = Nothing,
                            Optional ByRef ValeurChamp As Object = Nothing)
        ' Role:     Ajoute un champ dans une table
        ' Entree:   Base a modifier
        '           Table a modifier
        '           Nom du champ supplementaire
        ' Remarque: La table est refermée
        Dim db As DAO.Database

        db = Nothing
        ' The database is opened for this one call and closed after it. Use the db overload when
        ' several fields are added to the same base.
        Teleservices.BaseUtil.OuvertureBase(db, NomBase, False, False, False, "")
        Try
            AjouteChamp(db, NomTable, NomChamp, TypeChamp, TailleChamp, ValeurChamp)
        Finally
            db.Close()
        End Try
        db = Nothing
    End Sub

    Sub AttenteReseauErrDao(ByRef DureeEnMs As Integer)

        ' Role:   En cas d'erreur d'acces a la base.
        '         On arrete le programme afin de laisser
        '         le reseau le temps de le resoudre ce soucis

        Dim T1 As Decimal
        Dim T2 As Decimal
        Dim DureeEcouleeEnMs As Decimal

        If FlgBeepAttenteReseau Then sp_beep()
        ' This is a busy-wait on the performance counter with no DoEvents, so the window does not
        ' repaint during the wait. Callers pass 100 ms. The Idle calls keep refreshing the cache
        ' and freeing locks while waiting.
        QueryPerformanceCounter(T1)
        Do
            QueryPerformanceCounter(T2)
            DureeEcouleeEnMs = CalculTempsEnMs(CDec(T2 - T1))
            ' The loop ends only when the elapsed time is strictly greater than DureeEnMs.
            If DureeEcouleeEnMs > DureeEnMs Then Exit Do
            DAODBEngine_definst.Idle(IdleEnum.dbRefreshCache)
            DAODBEngine_definst.Idle(IdleEnum.dbFreeLocks)
        Loop

    End Sub

    Function TestPresenceChamp(ByRef db As DAO.Database,
                                        ByVal NomTable As String,
                                        ByVal NomChamp As String,
                                        Optional ByVal TypeChamp As Object = Nothing,
                                        Optional ByVal TailleChamp As Object = Nothing) As Boolean

        ' Role:     Test presence d'une propriete
        '           Sur une table d'une base access
        ' Entree:   Base
        '           Table a modifier
        '           Nom du champ
        ' Sortie:   Vrai si present
        ' Remarque: Le champ est verouillé

        TestPresenceChamp = zzzTestPresenceChamp(db, NomTable, NomChamp, TypeChamp, TailleChamp)
    End Function

    Private Function zzzTestPresenceChamp(ByRef db As DAO.Database,
                                        ByVal NomTable As String,
                                        ByVal NomChamp As String,
                                        Optional ByVal TypeChamp As Object = Nothing,
                                        Optional ByVal TailleChamp As Object = Nothing) As Boolean

        ' Role:     Test presence d'une propriete
        '           Sur une table d'une base access
        ' Entree:   Base
        '           Table a modifier
        '           Nom du champ
        ' Sortie:   Vrai si present
        ' Remarque: Le champ est verouillé
        ' init erreur locale
        On Error GoTo ErrorHandler

        Dim Message As String
        Dim TableDef As TableDef
        Dim IndiceChamp As Short
        Dim Champ As Field

        zzzTestPresenceChamp = False
        ' ------------------------------------------------------
        ' --- Préparation des éventuels messages d'erreurs ---
        ' ------------------------------------------------------
        Message = ""
        Message = Message & "Erreur zzzTestPresenceChamp: " & vbCrLf
        Message = Message & "   - Base: " & db.Name & vbCrLf
        Message = Message & "   - Table: " & NomTable & vbCrLf
        Message = Message & "   - Champ: = " & NomChamp & vbCrLf
        If Not IsNothing(TypeChamp) Then
            Message = Message & "   - TypeChamp: = " & CStr(TypeChamp) & vbCrLf
        End If
        If Not IsNothing(TailleChamp) Then
            Message = Message & "   - TailleChamp: = " & TailleChamp & vbCrLf
        End If

        Message = Message & vbCrLf

        ' testons si le champ existe
        If Not Teleservices.BaseUtil.TestPresenceTable(db, NomTable) Then
            Message = Message & "   La table n'existe pas"
            GoTo ExitHandler
        End If

        TableDef = db.TableDefs(NomTable)

        For IndiceChamp = 0 To TableDef.Fields.Count - 1
            ' Names are compared after LCase, so a field that differs only in case counts as
            ' present.
            If LCase(TableDef.Fields(IndiceChamp).Name) = LCase(NomChamp) Then Exit For
        Next
        ' When no name matches, the For loop leaves IndiceChamp equal to Fields.Count, so this
        ' test means "found".
        If IndiceChamp < TableDef.Fields.Count Then
            zzzTestPresenceChamp = True
            Champ = TableDef.Fields(IndiceChamp)
            If Not IsNothing(TypeChamp) Then
                If Champ.Type <> CShort(TypeChamp) Then zzzTestPresenceChamp = False
            End If
            If Not IsNothing(TailleChamp) Then
                If Champ.Size <> CShort(TailleChamp) Then zzzTestPresenceChamp = False
            End If
            ' A field that is not Required is reported as absent, which makes AjouteChamp rebuild
            ' it.
            If Champ.Required = False Then zzzTestPresenceChamp = False
            Champ = Nothing
        End If

        TableDef = Nothing
        ' A found or missing field leaves here without a message. A missing table goes to
        ' ExitHandler, shows the message and returns False.
        Exit Function

ErrorHandler:
        Message = Message & baserreur.LibelleErr()
ExitHandler:
        baserreur.MssgErreur(Message, True, True, True)
    End Function

    Private Function zzzTestPresencePropriete(ByRef db As DAO.Database,
                                          ByRef NomTable As String,
                                          ByRef NomPropriete As String,
                                          Optional ByRef TypePropriete As Object = Nothing) As Boolean

        ' Role:     Test presence d'une propriete
        '           Sur une table d'une base access
        ' Entree:   Base
        '           Table d'enregistrement
        '           Nom de la propriete
        ' Sortie:   Vrai si presente
        ' init erreur locale
        On Error GoTo ErrorHandler

        Dim Message As String
        Dim TableDef As TableDef
        Dim IndicePropriete As Short
        Dim Prop As DAO.Property

        zzzTestPresencePropriete = False
        ' ------------------------------------------------------
        ' --- Préparation des éventuels messages d'erreurs ---
        ' ------------------------------------------------------
        Message = ""
        Message = Message & "Erreur zzzTestPresencePropriete: " & vbCrLf
        Message = Message & "   - Table: = " & NomTable & vbCrLf
        Message = Message & "   - Propriete: = " & NomPropriete & vbCrLf
        If Not IsNothing(TypePropriete) Then
            Message = Message & "   - TypePropriete: = " & TypePropriete & vbCrLf
        End If
        Message = Message & vbCrLf

        ' testons si la table existe
        If Not Teleservices.BaseUtil.TestPresenceTable(db, NomTable) Then
            Message = Message & "   La table n'existe pas"
            GoTo ExitHandler
        End If

        TableDef = db.TableDefs(NomTable)

        ' --- verifie la propriete ---
        For IndicePropriete = 0 To TableDef.Properties.Count - 1
            If LCase(TableDef.Properties(IndicePropriete).Name) = LCase(NomPropriete) Then Exit For
        Next
        ' The same index test as for fields: IndicePropriete equals Properties.Count when no name
        ' matched.
        If IndicePropriete < TableDef.Properties.Count Then
            zzzTestPresencePropriete = True
            Prop = TableDef.Properties(IndicePropriete)
            If Not IsNothing(TypePropriete) Then
                If Prop.Type <> CShort(TypePropriete) Then zzzTestPresencePropriete = False
            End If
            Prop = Nothing
        End If
        TableDef = Nothing
        Exit Function
ErrorHandler:
        Message = Message & baserreur.LibelleErr()
ExitHandler:
        baserreur.MssgErreur(Message, True, True, True)

    End Function

    Function TestPresenceTable_NomBase(ByRef NomBase As String,
                                ByRef NomTable As String) As Boolean

        ' Role:     Test d'existence d'une table

        Dim db As DAO.Database

        db = Nothing
        ' The base is opened and closed around a single test, so repeated calls each reopen the
        ' file.
        Teleservices.BaseUtil.OuvertureBase(db, NomBase, False, False, False, "")
        TestPresenceTable_NomBase = Teleservices.BaseUtil.TestPresenceTable(db, NomTable)
        db.Close()
        db = Nothing

    End Function

    '-------------------------------------------------------------------
    Sub EnumerateProperty(ByRef tb As DAO.Recordset)

        Dim Prop As DAO.Property
        Dim I As Short

        ' Errors are ignored so that a property that cannot be fetched does not stop the loop.
        On Error Resume Next

        For I = 0 To tb.Properties.Count - 1
            Prop = tb.Properties(I)
        Next

    End Sub

    Function ErrDao(ByRef NumErr As Integer,
                           ByRef LibelleErr As String,
                           ByRef libelle As String,
                           Optional ByRef FgRetourSiErreurNonRecupere As Boolean = False,
                           Optional ByRef LibelleErreur As String = "",
                           Optional ByRef OrigineErr As String = "",
                           Optional ByRef FlgRollback As Boolean = False) As Boolean

        ' Role:   Gestion des erreurs sur la base Dao
        '         La sortie d'erreur de la base est simplifiée car problématique.
        ' Entree
        '         FgRetourSiErreurNonRecupere: si true 
        '                - retourne false si l'erreur n'est pas récupérable et ne provoque pas d'arret
        '                  du programme
        '         FgRetourSiErreurNonRecupere: si false 
        '                - provoque l'affichage d'un msgbox a partir du libellé de l'erreur
        '                - Retourne false si le choix est la poursuite du logiciel
        '                - ferme le logiciel si le choix est l'arret
        '         LibelleErreur: Texte du message a afficher a la suite de celui de gestion des erreurs Dao
        '         OrigineErr: Origine spécifique de l'erreur n'etant pas une erreur dao 
        ' Sortie  true       si erreur récupérée
        '         false      si erreur non récupérée
        ErrDao = False
        LibelleErreur = LibelleErreur & "   ***   Erreur DAO: " & CStr(NumErr) & "   " & LibelleErr
        LibelleErreur = LibelleErreur & vbCrLf & libelle

        ' provoque eventuellement un rollback
        On Error Resume Next
        If FlgRollback Then DAODBEngine_definst.Rollback()
        DAODBEngine_definst.Idle(IdleEnum.dbRefreshCache)
        DAODBEngine_definst.Idle(IdleEnum.dbFreeLocks)
        On Error GoTo 0

        ' gestion du processus d'attente si l'erreur est liée à un acces reseau limite dans le temps 
        Dim Msg As String
        Dim FgAccesBaseBloquante As Boolean
        ' The comparison binds before the assignment, so the flag is True whenever CptErrDao is 0.
        ' The first DAO error of any number is therefore waited on and reported as recovered. Once
        ' the counter is above 0, only the numbers listed below are retried; any other number goes
        ' to the stop path.
        FgAccesBaseBloquante = CptErrDao = 0

        ' erreur rencontree avec echec des protections TSE mais NT pas disponible pour l'attente 
        If NumErr = 3045 Or NumErr = 3187 Or NumErr = 3160 Or NumErr = 3260 Or NumErr = 3218 Or NumErr = 3186 Then
            FgAccesBaseBloquante = True
        End If
        ' erreur rencontree avec un sysmag en correction des index de la table
        If NumErr = 3356 Then FgAccesBaseBloquante = True
        ' erreur de perte de la base
        If NumErr = 3167 Then FgAccesBaseBloquante = True
        ' erreur d'acces fichier exclusif par un autre utilisateur
        If NumErr = 3043 Then FgAccesBaseBloquante = True

        If FgAccesBaseBloquante Then
            CptErrDao = CptErrDao + 1
            Dim Temps As Integer
            Temps = 100
            AttenteReseauErrDao(Temps)
            ' Consecutive blocking errors are counted. With MaxCptErrDao = 3, the first three only
            ' wait 100 ms, and the fourth also asks the user. The counter is reset after the
            ' prompt whether the user chose Retry or Cancel then No, so the next cycle starts from
            ' zero.
            If CptErrDao > MaxCptErrDao Then
                Msg = "L'acces à la base est temporairement impossible" & ControlChars.CrLf & "Erreur: " & CStr(NumErr) & "  " & LibelleErr & ControlChars.CrLf & libelle
                Msg = Msg & ControlChars.CrLf & ControlChars.CrLf & "Voulez vous répéter la demande d'acces?"
                If MsgBox(Msg, vbRetryCancel Or vbCritical, "Acces aux bases") = MsgBoxResult.Cancel Then
                    If MsgBox("Confirmez vous l'arrêt du programme Teltarex ?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Arret du logiciel") = MsgBoxResult.Yes Then
                        FinPgm()
                    End If
                End If
                CptErrDao = 0
            End If
            ' True is returned after the prompt as well, so the caller retries unless FinPgm has
            ' ended the program.
            Return True
        Else
            ' With FgRetourSiErreurNonRecupere the caller gets False and nothing is shown.
            ' Otherwise MsgDefaut is called, and if it returns, the function's value is still
            ' False.
            If FgRetourSiErreurNonRecupere Then
                Return False
            End If
            ' --- Arret du programme
            Msg = "Erreur : " & ControlChars.CrLf & libelle & ControlChars.CrLf & ControlChars.CrLf & CStr(NumErr) & "  " & LibelleErr & ControlChars.CrLf & "Arrêt du programme Teltarex"
            MsgDefaut(Msg, "", "Erreur Dao", True, True, True, True)
        End If

    End Function

    Public Function err_dao(ByRef n As Integer, ByRef S As String, Optional ByRef f As Object = Nothing) As Boolean

        ' **************************************************************
        '  Nom du programme : err_dao
        '
        '  Description:
        '             GESTION DES ERREUR SUR LA BASE DE DONNEE DAO
        '
        '
        '  Param:
        '             n           (E)     Numero erreur
        '             S           (E)     libelle erreur
        '             f           (E)     fg_retour_si_pas_recuperable
        '             err_dao     (S)     True  erreur recuperable
        '                                 False erreur non correctible(sur "fg_retour_si_pas_recuperable")
        ' **************************************************************

        Dim c As String
        Dim j As Boolean

        ' When f is omitted, an unrecoverable error shows the message and ends the program outside
        ' debug mode.
        If IsNothing(f) Then
            j = False
        Else
            j = CType(f, Boolean)
        End If

        num_err = n
        description_err = S

        ' --- 3045 : Trop de verrou      3187 : impossible de lire datas a cause MDP
        ' --- 3160 : impossible d'ouvrir 3260 : impossible de lire la base
        ' --- 3218 : impossible de créer un enregistrement dynaset / snapshot
        ' --- 3186 : enregistrement vérouillé  , conflit de mise a jour avec un autre utilisateur
        If num_err > 3100 And num_err < 3399 And num_err <> 3265 And num_err <> 3163 And num_err <> 3343 Then
            cpt_err = cpt_err + 1
            attente_reseau()
            ' In debug mode the user is asked on every recoverable error, not only after
            ' max_cpt_err repeats.
            If cpt_err > max_cpt_err Or flg_debug Then
                c = "L'acces à la base est temporairement impossible" & vbCrLf & erreur() & vbCrLf & "Voulez vous répéter la demande d'acces?"
                ecr_journal(c)
                If MsgBox(c, vbRetryCancel + vbCritical, "Acces aux bases") = MsgBoxResult.Cancel Then
                    If MsgBox("Confirmez vous l'arrêt du programme Teltarex ?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Arret du logiciel") = MsgBoxResult.Yes Then
                        End
                    End If
                End If
                cpt_err = 0
            End If


            err_dao = True
        ElseIf j = True Then
            err_dao = False
        Else
            ' --- erreur non prevu ou trop repetitive ---
            c = erreur() & vbCrLf & "Arrêt du programme Teltarex"
            msg_defaut(c, Nothing, Nothing, Nothing)
            If Not flg_debug Then End
        End If

        ' In debug mode the result is forced to True, including for errors that would otherwise
        ' stop the program.
        If flg_debug Then
            Call sp_arret(Nothing, Nothing)
            err_dao = True
        End If

    End Function

    Function ErrDaoNew(ByRef LibelleErreur As String,
                       Optional ByRef FlgRollback As Boolean = False) As Boolean

        ' Role:   Gestion des erreurs sur la base Dao
        '         La sortie d'erreur de la base est simplifiée car problématique.
        ' Entree
        '         LibelleErreur: Texte du message a afficher a la suite de celui de gestion des erreurs Dao
        ' Sortie  true       si erreur récupérée
        '         false      si erreur non récupérée
        Dim FgAccesBaseBloquante As Boolean
        Dim CurPointer As Cursor

        ' The message is completed before the local handler is set, so this line runs without On
        ' Error GoTo ErrorHandler.
        LibelleErreur = AjouteCrLf(LibelleErreur) & "   " & AjouteCrLf(LibelleErrDao())

        ' --- gestion des erreurs
        On Error GoTo ErrorHandler

        ErrDaoNew = False
        ' --- change le pointeur
        CurPointer = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' provoque eventuellement un rollback
        On Error Resume Next
        If FlgRollback Then DAODBEngine_definst.Rollback()
        DAODBEngine_definst.Idle(IdleEnum.dbRefreshCache)
        DAODBEngine_definst.Idle(IdleEnum.dbFreeLocks)
        On Error GoTo ErrorHandler

        ' gestion du processus d'attente si l'erreur est liée à un acces reseau limite dans le temps 
        FgAccesBaseBloquante = CptErrDao = 0
        ' erreur rencontree avec echec des protections TSE mais NT pas disponible pour l'attente 
        If NumErr = 3045 Or NumErr = 3187 Or NumErr = 3160 Or NumErr = 3260 Or NumErr = 3218 Or NumErr = 3186 Then
            FgAccesBaseBloquante = True
        End If
        ' erreur rencontree avec un sysmag en correction des index de la table
        If NumErr = 3356 Then FgAccesBaseBloquante = True
        ' erreur de perte de la base
        If NumErr = 3167 Then FgAccesBaseBloquante = True
        ' erreur d'acces fichier exclusif par un autre utilisateur
        If NumErr = 3043 Then FgAccesBaseBloquante = True

        ' The counter is checked before it is incremented, and this function never resets
        ' CptErrDao. Once the counter exceeds MaxCptErrDao, every call returns False without
        ' waiting or asking the user.
        If FgAccesBaseBloquante And CptErrDao <= MaxCptErrDao Then
            CptErrDao = CptErrDao + 1
            Dim temps As Integer
            ' --- erreur d'acces a la base
            temps = 100
            AttenteReseauErrDao(temps)
            ErrDaoNew = True
        Else
            ErrDaoNew = False
        End If
        MssgErreur(LibelleErreur, False, True, False)

        ' --- restitue le pointeur
        System.Windows.Forms.Cursor.Current = CurPointer

        Exit Function
ErrorHandler:
        LibelleErreur = Ajoute2CrLf(LibelleErreur) & AjouteCrLf(LibelleErr())
        MssgErreur(LibelleErreur, True, True, True)
        ' --- restitue le pointeur
        System.Windows.Forms.Cursor.Current = CurPointer
    End Function

    '--------------------------------------------------------------------
    '--- AJOUT D'UN NOUVEL ENREGISTREMENT
    '--- PASSAGE EN MODE EDITION CAR LES TBL ONT PU ÊTRE VERROUILLEES
    '--- AUX FORMULATION DES COMMANDES
    '--------------------------------------------------------------------

    Sub AddNewEnr(ByRef tb As DAO.Recordset, Optional ByVal NumEnrCopie As Integer = 0)

        zzzAddNewEnr(tb, NumEnrCopie)

    End Sub

End Module
