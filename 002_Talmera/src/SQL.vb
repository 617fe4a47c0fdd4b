Imports DAO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module SQL

   'Frequence horloge du PC, initialisé dans le initkermesse
   Public FrequenceClock As Decimal

   ''' <summary>
   ''' Parallel arrays filled by SqlAjout: field names, SQL literals and VB type codes. After
   ''' SqlInit, index 0 is unused and entries start at 1.
   ''' </summary>
   Public sReqF() As String
   Public sReqV() As String
   Public sReqT() As Short

   ''' <summary>
   ''' True when a value of VB type Typevb may be stored in a DAO field of type Typedb. Wider
   ''' numeric fields also accept the narrower types. Any other DAO type, currency included,
   ''' shows an error and returns False.
   ''' </summary>
   Public Function CompareTypeChamp(ByRef Typedb As Short, ByRef Typevb As Short) As Boolean

      Dim bRet As Boolean

      bRet = False

      Select Case Typedb
         Case DataTypeEnum.dbDouble
            bRet = (Typevb = VariantType.Double Or Typevb = VariantType.Single Or Typevb = VariantType.Integer Or Typevb = VariantType.Short Or Typevb = VariantType.Byte)
         Case DataTypeEnum.dbSingle
            bRet = (Typevb = VariantType.Single Or Typevb = VariantType.Integer Or Typevb = VariantType.Short Or Typevb = VariantType.Byte)
         Case DataTypeEnum.dbLong
            bRet = (Typevb = VariantType.Integer Or Typevb = VariantType.Short Or Typevb = VariantType.Byte Or Typevb = VariantType.Long)
         Case DataTypeEnum.dbInteger
            bRet = (Typevb = VariantType.Integer Or Typevb = VariantType.Byte Or Typevb = VariantType.Short)
         Case DataTypeEnum.dbByte
            bRet = (Typevb = VariantType.Byte Or Typevb = VariantType.Short)
         Case DataTypeEnum.dbDate
            bRet = (Typevb = VariantType.Date)
         Case DataTypeEnum.dbBoolean
            bRet = (Typevb = VariantType.Boolean)
         Case DataTypeEnum.dbText, DataTypeEnum.dbMemo
            bRet = (Typevb = VariantType.String)
         Case Else
            Call MsgDefaut("Erreur CompareTypeChamp: Typedb = " & Typedb, "", "Erreur Logiciel Teltarex", True, True, True, True)
      End Select

      CompareTypeChamp = bRet

   End Function

   ''' <summary>
   ''' Builds an accent-tolerant LIKE fragment: lowercases s and replaces every é and è, and
   ''' every e unless FlgPasPourCarE is set, with the class [eéè]. Example: "Félix" gives
   ''' "f[eéè]lix". The caller adds the wildcards and quotes.
   ''' </summary>
   Public Function SqlCtrlLike(ByRef s As String, Optional ByRef FlgPasPourCarE As Boolean = False) As String

      Dim sRet As String
      Dim i As Short
      Dim j As Short
      ' Element 0 holds the number of positions found, and the positions start at index 1.
      Dim PosRecherchees(0) As Short
      Dim DecalSql As Short
      Dim CptCarRech As Short

      'pour mise au std wildcard du LIKE dans Jet SQL, on passe par l'intermediaire Ms Access
      'on encadre les lettres accentuées par crochets:
      ' si on a un [e], l'expression caracteres accentues prend '[eéè]'
      ' et si on compare %nom_champ_chaine% avec nom_champ_chaine='FélixMarcel'
      '   alors on obtient '%[eéè]lixMarcel%'

      sRet = LCase(s)

      ' Apostrophes become spaces so the result can sit inside a quoted literal without
      ' escaping.
      sRet = RemplaceChaine(sRet, "'", " ")

      'on repere les positions des caracteres accentues 'e' dans la chaine 'sLCase'
      i = 1
      Do While True
         j = InStr(i, sRet, "é")
         If j = 0 Or (InStr(i, sRet, "è") > 0 And InStr(i, sRet, "è") < j) Then
            j = InStr(i, sRet, "è")
         End If
         If Not FlgPasPourCarE And (j = 0 Or (InStr(i, sRet, "e") > 0 And InStr(i, sRet, "e") < j)) Then
            j = InStr(i, sRet, "e")
         End If
         If j = 0 Then
            Exit Do
         End If
         PosRecherchees(0) = PosRecherchees(0) + 1
         ReDim Preserve PosRecherchees(PosRecherchees(0))
         PosRecherchees(PosRecherchees(0)) = j
         ' The search restarts after the match, so positions are stored in increasing order,
         ' which the shift below relies on.
         i = j + 1
      Loop

      DecalSql = 0
      For CptCarRech = 1 To PosRecherchees(0)
         'position actuelle du caractere accentue 'e' dans la chaine sLCaseSql
         'qui tient compte de l'extension de la requete au fur et a mesure des substitutions
         i = PosRecherchees(CptCarRech) + DecalSql
         ' Each earlier substitution turns one letter into five characters, so the stored
         ' position is shifted by 4 per replacement already made. Example: in "ee" the
         ' positions are 1 and 2; after the first change the second "e" sits at 2 + 4 = 6.
         sRet = Mid(sRet, 1, i - 1) & "[eéè]" & Mid(sRet, i + 1)
         'on decale de 4 pour la prochaine substitution
         ' ([eéè], = 4 c. en plus)
         DecalSql = DecalSql + 4
      Next

      SqlCtrlLike = sRet

   End Function

   Public Function SqlCtrlBool(ByRef bInput As Boolean) As String
      If bInput Then
         SqlCtrlBool = "True"
      Else
         SqlCtrlBool = "False"
      End If
   End Function

   'Standardise les decimaux dans les requetes SQL essuyees
   Public Function SqlCtrlSepDecimal(ByRef s As Object) As String

      Dim i As Short
      Dim sRet As String

      ' Every comma becomes a point, e.g. "3,5" becomes "3.5", as Jet SQL requires.
      sRet = s
      Do
         'pour toutes les virgules:
         i = InStr(sRet, ",")
         If i = 0 Then Exit Do
         'remplace la virgule par un point pour ne pas avoir d'erreurs sql
         sRet = Mid(sRet, 1, i - 1) & "." & Mid(sRet, i + 1)
      Loop

      SqlCtrlSepDecimal = sRet

   End Function

   ''' <summary>
   ''' Builds a text of the values of fields f0 to f9 and fa to fz. Each field is read by its
   ''' plain name, then by NomTable.name, for recordsets from joins. A field that is absent, or
   ''' whose read raises, is left out.
   ''' </summary>
   Public Function LibelleContenuRecordsetParTable(ByRef r As Recordset, ByRef NomTable As String) As String

      Dim sRet As String
      Dim v As String
      Dim n As Short
      Dim NomChamp As String

      sRet = "Table " & NomTable & ": "

      '!!!si on ne balance pas explicitement sur field(0), on peut renvoyer une erreur.
      '  inutile de tester si un champ existe,

      For n = 0 To 9
         NomChamp = "f" & n
         v = vbNullChar
         On Error Resume Next
         v = r.Fields(NomChamp).Value
         If v = vbNullChar Then
            v = r.Fields(NomTable & "." & NomChamp).Value
         End If
         On Error GoTo 0
         If v <> vbNullChar Then
            sRet = sRet & " ." & NomChamp & ": " & v
         End If
      Next

      For n = Asc("a") To Asc("z")
         NomChamp = "f" & Chr(n)
         v = vbNullChar
         On Error Resume Next
         v = r.Fields(NomChamp).Value
         If v = vbNullChar Then
            v = r.Fields(NomTable & "." & NomChamp).Value
         End If
         On Error GoTo 0
         If v <> vbNullChar Then
            sRet = sRet & " ." & NomChamp & ": " & v
         End If
      Next

      LibelleContenuRecordsetParTable = sRet

   End Function

   ''' <summary>
   ''' Builds SELECT ... FROM ... WHERE ... GROUP BY ... HAVING ... ORDER BY from fragments. An
   ''' empty fragment adds nothing, and an empty SReqSelect selects *.
   ''' </summary>
   Public Function SqlSelect(ByRef db As Database, ByRef sReqFrom As String,
         Optional ByRef sReqWhere As String = "",
         Optional ByRef sReqOrder As String = "",
         Optional ByRef SReqSelect As String = "",
         Optional ByRef sReqGroupBy As String = "",
         Optional ByRef SReqHaving As String = "",
         Optional ByRef TempsExecuteSql As Integer = 0,
         Optional ByRef FlgSansMovelast As Boolean = False) As Recordset

      'attention, exemple d'utilisation: prendre en table FROM "clients C", prendre pour sReqWhere la forme "C.num=13", sinon probleme
      'prendre soin aux parenthèses, aux points et virgules

      Dim req As String

      req = "SELECT "

      If SReqSelect <> "" Then
         req = req & SReqSelect
      Else
         req = req & "*"
      End If

      If sReqFrom <> "" Then
         If InStr(sReqFrom, "FROM") = 0 Then
            req = req & " FROM "
         End If
      End If
      req = req & sReqFrom & " "

      If sReqWhere <> "" Then
         ' A fragment that already contains the keyword is used as is, so "C.num=13" and "WHERE
         ' C.num=13" both work. The test looks for the keyword anywhere in the fragment, not
         ' only at its start.
         If InStr(sReqWhere, "WHERE") = 0 Then
            req = req & " WHERE "
         End If
      End If
      req = req & sReqWhere & " "

      If sReqGroupBy <> "" Then
         If InStr(sReqGroupBy, "GROUP BY") = 0 Then
            req = req & " GROUP BY "
         End If
      End If
      req = req & sReqGroupBy & " "

      If SReqHaving <> "" Then
         If InStr(SReqHaving, "HAVING") = 0 Then
            req = req & " HAVING "
         End If
      End If
      req = req & SReqHaving & " "

      If sReqOrder <> "" Then
         ' Only "ORDER" is looked for, so a fragment starting with "ORDER BY" is kept
         ' unchanged.
         If InStr(sReqOrder, "ORDER") = 0 Then
            req = req & " ORDER BY "
         End If
      End If
      req = req & sReqOrder

      SqlSelect = SqlRecordset(db, req, TempsExecuteSql, FlgSansMovelast)

   End Function


   Public Function SelEnrNum(db As Database, NomTable As String, NumEnr As Integer) As Recordset

      SelEnrNum = SqlSelect(db, NomTable, "Num = " & NumEnr)

   End Function


   Public Function SelEnrF0(db As Database, NomTable As String, Valeur As Object) As Recordset

      Select Case VarType(Valeur)
         ' Long values are not accepted here and go to the error case, which returns Nothing.
         Case VariantType.Short, VariantType.Integer, VariantType.Byte
            SelEnrF0 = SqlSelect(db, NomTable, "f0 = " & CStr(Valeur))
         Case VariantType.String
            SelEnrF0 = SqlSelect(db, NomTable, "f0 = '" & SqlStr(Valeur) & "'")
         Case Else
            Call MsgDefaut("Erreur SelEnrF0: Vartype(Valeur) = " & VarType(Valeur), "", "Erreur Logiciel Teltarex", True, True, True, True)
      End Select

   End Function


   ''' <summary>
   ''' Returns NomChamp of the records whose num is ValeurNum. With no record it shows an error,
   ''' or returns the field's default value when FlgPasEnrAutorise is set. With several records
   ''' the values must all match unless FlgEnrMultipleDifferentAutorise is set.
   ''' </summary>
   Public Function SelChampAvecNum(ByRef db As Database, ByRef NomTable As String,
                           ByRef NomChamp As String,
                           ByRef ValeurNum As Integer,
                           Optional ByRef FlgPasEnrAutorise As Boolean = False,
                           Optional ByRef FlgEnrMultipleDifferentAutorise As Boolean = False) _
                                                                 As Object

      Dim r As Recordset
      Dim v As Object
      Dim iCpt As Short
      Dim sErr As String
      Dim sMsg As String

      'si plusieurs enregistrements:
      'le champ retourne une valeur si tous les enr portent sur le meme champ et que la valeur est identique
      'sinon un message est affiche, et la 1ere valeur du champ est retournee

      sMsg = "SelChampAvecNum: "

      sMsg = sMsg & "   db.name: " & db.Name
      sMsg = sMsg & "   NomTable: " & NomTable
      sMsg = sMsg & "   NomChamp: " & NomChamp
      sMsg = sMsg & "   ValeurNum: " & ValeurNum
      sMsg = sMsg & "   FlgPasEnrAutorise: " & FlgPasEnrAutorise
      sMsg = sMsg & "   FlgEnrMultipleDifferentAutorise: " & FlgEnrMultipleDifferentAutorise

      On Error GoTo 0

      r = SelEnrNum(db, NomTable, ValeurNum)
      If r.RecordCount = 0 Then
         If Not FlgPasEnrAutorise Then
            sErr = sMsg
            sErr = sErr & vbCrLf & vbCrLf & "r.RecordCount= " & r.RecordCount
            Call MsgDefaut(sErr, "", "Erreur Logiciel Teltarex", True, True, True, True)
         Else
            SelChampAvecNum = ValeurChampParDefaut(db, NomTable, NomChamp)
         End If
      Else
         On Error Resume Next
         v = r.Fields(NomChamp).Value
         If Err.Number <> 0 Then
            sErr = sMsg
            sErr = sErr & vbCrLf & vbCrLf & "erreur: " & Err.Number & " " & Err.Description
            Call MsgDefaut(sErr, "", "Erreur Logiciel Teltarex", True, True, True, True)
         Else
            If r.RecordCount > 1 Then
               'gestion du cas ou un de champs retournes est different de lautre
               If Not FlgEnrMultipleDifferentAutorise Then
                  ' The cursor is on the first record, so the first pass compares v with
                  ' itself. If every value matches, the loop ends with iCpt = RecordCount. A
                  ' smaller iCpt means a mismatch stopped it.
                  For iCpt = 0 To r.RecordCount - 1
                     If v <> r.Fields(NomChamp).Value Then Exit For
                     r.MoveNext()
                  Next
                  If iCpt < r.RecordCount Then
                     sErr = sMsg
                     sErr = sErr & vbCrLf & vbCrLf
                     sErr = sErr & "Tous les enregistrements n'ont pas la meme valeur"
                     sErr = sErr & vbCrLf & "r.RecordCount= " & r.RecordCount
                     Call MsgDefaut(sErr, "", "Erreur Logiciel Teltarex", False, True, True, False)
                  End If
               End If
            End If
         End If
         ' The first record's value is returned even after a mismatch warning. After a read
         ' error, v is still Nothing.
         SelChampAvecNum = v
      End If

      r.Close()
      r = Nothing

   End Function


   ''' <summary>
   ''' Fallback value by DAO field type. It is read from TableDefs, so NomTable must be a real
   ''' table name, not a query or an aliased FROM.
   ''' </summary>
   Public Function ValeurChampParDefaut(ByRef db As Database, ByRef NomTable As String, ByRef NomChamp As String) As Object

      ' This local variable hides the VarType function inside this method.
      Dim VarType As Short

      VarType = db.TableDefs(NomTable).Fields(NomChamp).Type
      Select Case VarType
         Case DataTypeEnum.dbLong, DataTypeEnum.dbInteger, DataTypeEnum.dbSingle, DataTypeEnum.dbDouble, DataTypeEnum.dbCurrency, DataTypeEnum.dbByte
            ValeurChampParDefaut = 0
         Case DataTypeEnum.dbText, DataTypeEnum.dbMemo
            ValeurChampParDefaut = ""
         Case DataTypeEnum.dbBoolean
            ' Booleans get the string "False", not a Boolean.
            ValeurChampParDefaut = "False"
         Case DataTypeEnum.dbDate
            ' "1/1/1900" reads the same whatever the day/month order of the locale.
            ValeurChampParDefaut = CDate("1/1/1900")
         Case Else
            ValeurChampParDefaut = DBNull.Value
            Call StopDev("Erreur ValeurChampParDefaut: VarType = " & VarType)
      End Select

   End Function


   ''' <summary>
   ''' Same as SelChampAvecNum, but the records are selected on f0 through SelEnrF0, so ValeurF0
   ''' must be an integer type or a String.
   ''' </summary>
   Public Function SelChampAvecF0(db As Database, NomTable As String,
                           NomChamp As String,
                           ValeurF0 As Object,
                           Optional FlgPasEnrAutorise As Boolean = False,
                           Optional FlgEnrMultipleDifferentAutorise As Boolean = False) _
                           As Object


      'on fournit comme r champ 0 la cle primaire de la table principale

      Dim r As Recordset
      Dim v As Object
      Dim iCpt As Short
      Dim sErr As String
      Dim sMsg As String

      'si plusieurs enregistrements:
      'le champ retourne une valeur si tous les enr portent sur le meme champ et que la valeur est identique
      'sinon un message est affiche, et la 1ere valeur du champ est retournee

      On Error Resume Next

      sMsg = "Erreur SelChampAvecF0: "

      sMsg = sMsg & "   db.name: " & db.Name
      sMsg = sMsg & "   NomTable: " & NomTable
      sMsg = sMsg & "   NomChamp: " & NomChamp
      sMsg = sMsg & "   ValeurF0: " & ValeurF0
      sMsg = sMsg & "   FlgPasEnrAutorise: " & FlgPasEnrAutorise
      sMsg = sMsg & "   FlgEnrMultipleDifferentAutorise: " & FlgEnrMultipleDifferentAutorise

      On Error GoTo 0

      r = SelEnrF0(db, NomTable, ValeurF0)
      If r.RecordCount = 0 Then
         If Not FlgPasEnrAutorise Then
            sErr = sMsg
            sErr = sErr & vbCrLf & vbCrLf
            sErr = sErr & "r.RecordCount= " & r.RecordCount
            Call MsgDefaut(sErr, "", "Erreur Logiciel Teltarex", True, True, True, True)
         Else
            SelChampAvecF0 = ValeurChampParDefaut(db, NomTable, NomChamp)
         End If
      Else
         On Error Resume Next
         v = r.Fields(NomChamp).Value
         If Err.Number <> 0 Then
            sErr = sMsg
            sErr = sErr & vbCrLf & vbCrLf
            sErr = sErr & "erreur: " & Err.Number & " " & Err.Description
            Call MsgDefaut(sErr, "", "Erreur Logiciel Teltarex", True, True, True, True)
         Else
            If r.RecordCount > 1 Then
               'gestion du cas ou un de champs retournes est different de lautre
               If Not FlgEnrMultipleDifferentAutorise Then
                  For iCpt = 0 To r.RecordCount - 1
                     If v <> r.Fields(NomChamp).Value Then Exit For
                     r.MoveNext()
                  Next
                  If iCpt < r.RecordCount Then
                     sErr = sMsg
                     sErr = sErr & vbCrLf & vbCrLf
                     sErr = sErr & "Tous les enregistrements n'ont pas la meme valeur"
                     sErr = sErr & vbCrLf & "r.RecordCount= " & r.RecordCount
                     Call MsgDefaut(sErr, "", "Erreur Logiciel Teltarex", True, True, True, True)
                  End If
               End If
            End If
         End If
         SelChampAvecF0 = v
      End If

      r.Close()
      r = Nothing

   End Function

   'Ouvre un jeu d'enregistrement
   'sReq :         requete Sql
   ' retourne en sortie la table demandée
   'Obs: pour effectuer une jointure Sql, separer le champ en nom et alias d'alias
   ' exemple sReqFrom = "clients C"
   ' alors: SreqWhere = "C.num = XX"
   '!! [Movelast] - This method forces the retrieval of all records in a recordset before returning control to your application
   '   thus,if you call a stored procedure that returns a resultset that is quite large or if the stored procedure returns
   '   rowsets and prints from functions or messages from triggers and so on, you should call the procedure without doing
   '   [Movelast] to avoid having to wait while the execution goes to completion and all records are retruned
   Public Function SqlRecordset(ByRef db As Database, ByRef sReq As String,
         Optional ByRef TempsExecuteSql As Integer = 0,
         Optional ByRef FlgSansMovelast As Boolean = False) As Recordset

      Dim TmpDeb As Decimal
      Dim TmpFin As Decimal
      Dim sJListe As String
      Dim sMsg As String
      Dim FlgErreurTraitementAutoSql As Boolean

      On Error GoTo Erreur

      TempsExecuteSql = 0

      'Ecrit la requete dans le journal
      sMsg = "SqlRecordset: " & vbCrLf
      sMsg = sMsg & "   - Base: "
      If IsNothing_Renamed(db) Then
         sMsg = sMsg & vbCrLf
         sMsg = sMsg & "   - sReq: "
         sMsg = sMsg & sReq
         Call MsgDefaut("Erreur " & sMsg & vbCrLf & vbCrLf &
                        "Base non définie", "", "SqlRecordset", True, True, True, True)
      Else
         sMsg = sMsg & db.Name & vbCrLf
         sMsg = sMsg & "   - sReq: "
         sMsg = sMsg & sReq
      End If

      ' This only shows a message. The query is still run.
      If Len(sReq) > 64000 Then
         Call MsgDefaut("Erreur " & sMsg & vbCrLf & vbCrLf &
                        "Requete trop longue: Len(sReq) = " & Len(sReq) & vbCrLf, "", "SqlRecordset", True, True, True, True)
      End If

      ' **************************
      ' Corps de la fonction
      QueryPerformanceCounter(TmpDeb)
      ' Reset before the retry label, so each call starts counting from zero while Resume does
      ' not reset it.
      CptErrDao = 0

      On Error GoTo ErreurSql
RejeteErreurSql:
      SqlRecordset = db.OpenRecordset(sReq, RecordsetTypeEnum.dbOpenDynaset)
      On Error GoTo Erreur
      If IsNothing_Renamed(SqlRecordset) Then
         Call StopDev("")
      End If

      If Not FlgSansMovelast Then
         On Error Resume Next
         'demande a JET de terminer d'abord le remplissage de la table
         'avant de deplacer le curseur;
         If Not (SqlRecordset.EOF And SqlRecordset.BOF) Then
            ' DAO only gives an exact RecordCount on a dynaset once the last record has been
            ' reached. Callers in this module rely on RecordCount, so they must not pass
            ' FlgSansMovelast. MoveFirst puts the cursor back on the first record.
            SqlRecordset.MoveLast()
            SqlRecordset.MoveFirst()
         End If
         On Error GoTo Erreur
      End If

      ' **************************

      ' calcul du temps d'execution si necessaire

      QueryPerformanceCounter(TmpFin)
      TempsExecuteSql = CalculTempsEnMs(TmpFin - TmpDeb)

      ' Only queries over 100 ms are written to the journal. The time includes the MoveLast
      ' fetch.
      If TempsExecuteSql > 100 Then
         ' Ajout du temps d'execution de la fonction
         sJListe = vbCrLf
         sJListe = sJListe & "SqlRecordset: " & vbCrLf
         sJListe = sJListe & "   - db.name: " & db.Name & vbCrLf
         sJListe = sJListe & "   - sReq: " & sReq & vbCrLf
         sJListe = sJListe & "   - recordcount: " & SqlRecordset.RecordCount & vbCrLf
         sJListe = sJListe & "Retour SqlRecordset:    " & CStr(TempsExecuteSql) & vbCrLf

         'Ecris dans le journal de l'application
         AjouteJournal(sJListe & vbCrLf, False)
      End If

      Exit Function

Erreur:    ' Pour tout type d'erreur

      Call MsgDefaut("Erreur " & sMsg & vbCrLf & vbCrLf &
                     "Erreur n° " & Err.Number & "   " & Err.Description, "", "SqlRecordset", True, True, True, True)

      Exit Function

ErreurSql: ' Pour un type d'erreur standard de DAO 3.5

      FlgErreurTraitementAutoSql = ErrDao(Err.Number, Err.Description, sMsg, False, "", "", True)
      ' When ErrDao returns True, the open is tried again from RejeteErreurSql. Otherwise the
      ' function ends and returns Nothing, and callers that read RecordCount will fail.
      If FlgErreurTraitementAutoSql Then Resume RejeteErreurSql

   End Function

   Public Function SqlExecute(ByRef db As Database, ByRef sReq As String,
                                 Optional ByRef TempsExecuteSql As Integer = 0,
                                 Optional ByRef NumErr As Integer = 0,
                                 Optional ByRef FlgRetourSansMessage As Boolean = False) As Boolean

      Dim TmpDeb As Decimal
      Dim TmpFin As Decimal
      Dim sJListe As String
      Dim sMsg As String
      Dim FlgErreurTraitementAutoSql As Boolean

      On Error GoTo Erreur

      SqlExecute = False
      TempsExecuteSql = 0
      ' NumErr is -1 until the statement has run, 0 on success, and the DAO error number after
      ' a failure. SqlInsert reads it to detect 3022.
      NumErr = -1

      'Ecrit la requete dans le journal
      sMsg = "SqlExecute: " & vbCrLf
      sMsg = sMsg & "   - Base: "
      If IsNothing_Renamed(db) Then
         sMsg = sMsg & vbCrLf
         sMsg = sMsg & "   - sReq: "
         sMsg = sMsg & sReq
         Call MsgDefaut("Erreur " & sMsg & vbCrLf & vbCrLf &
                        "Base non définie", "", "SqlExecute", True, True, True, True)
      Else
         sMsg = sMsg & db.Name & vbCrLf
         sMsg = sMsg & "   - sReq: "
         sMsg = sMsg & sReq
      End If

      If Len(sReq) > 64000 Then
         Call MsgDefaut("Erreur " & sMsg & vbCrLf & vbCrLf &
                        "Requete trop longue: Len(sReq) = " & Len(sReq) & vbCrLf, "", "SqlExecute", True, True, True, True)
      End If

      ' **************************
      ' Corps de la fonction
      QueryPerformanceCounter(TmpDeb)

      CptErrDao = 0

      On Error GoTo ErreurSql
Rejete_erreur_Sql:
      DAODBEngine_definst.BeginTrans()
      ' dbFailOnError makes Jet raise a trappable error and undo the statement's changes
      ' instead of applying part of them.
      db.Execute(sReq, RecordsetOptionEnum.dbFailOnError)
      DAODBEngine_definst.CommitTrans()

      On Error GoTo Erreur
      NumErr = 0
      ' **************************

      SqlExecute = True

      ' calcul du temps d'execution si necessaire

      QueryPerformanceCounter(TmpFin)
      TempsExecuteSql = CalculTempsEnMs(TmpFin - TmpDeb)

      If TempsExecuteSql > 100 Then
         ' Ajout du temps d'execution de la fonction
         sJListe = vbCrLf
         sJListe = sJListe & "SqlExecute: " & vbCrLf
         sJListe = sJListe & "   - db.name: " & db.Name & vbCrLf
         sJListe = sJListe & "   - sReq: " & sReq & vbCrLf
         sJListe = sJListe & "Retour SqlExecute:    " & CStr(TempsExecuteSql) & vbCrLf

         'Ecris dans le journal de l'application
         AjouteJournal(sJListe & vbCrLf, False)
      End If

      Exit Function

Erreur:    ' Pour tout type d'erreur

      Call MsgDefaut("Erreur " & sMsg & vbCrLf & vbCrLf &
                     "Erreur n° " & Err.Number & "   " & Err.Description, "", "Erreur SqlExecute", True, True, True, True)

      Exit Function

ErreurSql: ' Pour un type d'erreur standard de DAO 3.5

      NumErr = Err.Number
      FlgErreurTraitementAutoSql = ErrDao(Err.Number, Err.Description,
                         sMsg, True, "", "", True)

      If FlgErreurTraitementAutoSql Then Resume Rejete_erreur_Sql

      ' With FlgRetourSansMessage the caller only gets False and NumErr and must report the
      ' error itself.
      If Not FlgRetourSansMessage Then
         Call MsgDefaut(sMsg, "", "Erreur SqlExecute", True, True, True, True)
      End If

      Exit Function

   End Function

   ''' <summary>
   ''' Inserts one record from sReqF, sReqV and sReqT, filled by SqlAjout from index 1. The
   ''' caller must call SqlInit before building the next record.
   ''' </summary>
   Public Function SqlInsert(ByRef db As Database, ByRef NomTable As String,
                     Optional ByRef TempsExecuteSql As Integer = 0) As Integer

      'Retourne a la fin la cle primaire (num) du record

      'utilise les tables temporaires sReqF,sReqV et sReqT

      Dim i As Short
      Dim c As Boolean
      Dim AddedNum As Boolean
      Dim sReqChamps1 As String
      Dim sReqChamps2 As String
      Dim req As String
      Dim num As Integer
      Dim num2 As String
      Dim sReqValeurs As String
      Dim succes As Boolean
      Dim NumErr As Integer
      Dim NomChampNum As String
      Dim TypeDBF As Short
      Dim Msg As String

      'sReqF: liste de noms de champs  .  ex "num"
      'sReqV: liste les valeurs pour les champs selectionnees sReqF . ex "2"
      'ici sReqV rempli dans la fonction SqlAjout
      'sReqT: le type pour les champs

      req = ""

      'retourne par defaut, num=-1
      SqlInsert = -1

      sReqChamps1 = ""
      AddedNum = False
      For i = 1 To UBound(sReqF)
         If sReqF(i) = "num" Then
            AddedNum = True
            ' A supplied "num" literal is converted to Integer here, so it must be a plain
            ' integer.
            num = sReqV(i)
         End If
         If sReqChamps1 <> "" Then sReqChamps1 = sReqChamps1 & " , "
         sReqChamps1 = sReqChamps1 & sReqF(i)
         TypeDBF = db.TableDefs(NomTable).Fields(sReqF(i)).Type
         ' A type mismatch only stops in development. The INSERT is still built.
         If Not CompareTypeChamp(TypeDBF, sReqT(i)) Then
            Msg = "SqlInsert: " & db.Name & "  " & NomTable & "   " & sReqF(i) & "   " & db.TableDefs(NomTable).Fields(sReqF(i)).Type & "   " & sReqT(i)
            Call StopDev(Msg)
         End If
      Next

      ' Values are joined in a separate loop, so sReqF and sReqV must hold the same count in
      ' the same order.
      sReqChamps2 = ""
      For i = 1 To UBound(sReqV)
         If sReqChamps2 <> "" Then sReqChamps2 = sReqChamps2 & " , "
         sReqChamps2 = sReqChamps2 & sReqV(i)
      Next

      ' A number is generated only when the table has a "num" field and the caller did not
      ' supply one.
      c = TestPresenceChamp(db, NomTable, "num", Nothing, Nothing) And Not AddedNum

      If InStr(db.Name, "agenda.mdb") > 0 Then
         ' Only the key column named in the INSERT changes here. The presence test above and
         ' SqlAutoNum still look for "num".
         NomChampNum = "N°"
      Else
         NomChampNum = "num"
      End If

      succes = False

      If c Then
         'cas des tables bases, avec cle primaire (champ "num") calculee localement
         For i = 1 To 10
            num = SqlAutoNum(db, NomTable)
            num2 = sReqChamps1 & " , " & NomChampNum
            sReqValeurs = sReqChamps2 & " , " & num
            req = "INSERT INTO " & NomTable & " (" & num2 & ") " &
                  "VALUES (" & sReqValeurs & ")"
            succes = SqlExecute(db, req, TempsExecuteSql, NumErr, True)
            'si la requete fonctionne, ok; sinon, si erreur Sql, sort (sauf pour
            ' l'erreur 3022: multi encoding simultanes possibles (num deja trouve),
            'et si pas de succes, retraite sans erreur par defaut, au service interessé de reconnaitre l'erreur
            If succes Or NumErr <> 3022 Then Exit For
         Next
         If Not succes Then
            ' The last failing INSERT is run again without FlgRetourSansMessage, so the error
            ' is shown to the user.
            SqlExecute(db, req, TempsExecuteSql)
         End If
      Else
         req = "INSERT INTO " & NomTable & " (" & sReqChamps1 & ") " &
            "VALUES (" & sReqChamps2 & ")"
         SqlExecute(db, req, TempsExecuteSql)
      End If

      ' Whenever this function returns, it returns num: the generated number, the "num" value
      ' the caller supplied, or 0 when neither applies. On failure it is the last number tried.
      SqlInsert = num

   End Function


   Public Sub SqlUpdate(ByRef db As Database,
                        ByRef NomTable As String,
                        Optional ByRef sReqWhere As String = "",
                        Optional ByRef TempsExecuteSql As Integer = 0,
                        Optional flgRetourSansMessage As Boolean = False)

      'utilise sReqF et sReqV: fournisseurs des champs et valeurs pour la modif

      Dim i As Short
      Dim sReqUp As String
      Dim req As String
      Dim SErr As String
      Dim TypeDBF As Short

      'La fonction appelante devra reinitialiser les
      'variables temporaires sReqF et sReqV

      On Error Resume Next

      SErr = "Erreur SqlUpdate:"
      SErr = SErr & "   db.name: " & db.Name
      SErr = SErr & "   NomTable: " & NomTable
      If sReqWhere <> "" Then
         SErr = SErr & "   sReqWhere: " & sReqWhere
      End If
      On Error GoTo 0

      sReqUp = "SET "
      For i = 1 To UBound(sReqF)
         If sReqUp <> "SET " Then
            sReqUp = sReqUp & " , "
         End If
         sReqUp = sReqUp & sReqF(i) & " = " & sReqV(i)
         TypeDBF = db.TableDefs(NomTable).Fields(sReqF(i)).Type
         ' A type mismatch only shows a message. The update is still run.
         If Not CompareTypeChamp(TypeDBF, sReqT(i)) Then
            MsgDefaut("Erreur SqlUpdate: " & SErr & vbCrLf & vbCrLf &
                         "le type du champs " & sReqF(i) & "= " & db.TableDefs(NomTable).Fields(sReqF(i)).Type, "", "Erreur SqlUpdate", True, True, True, False)
         End If
      Next
      req = "UPDATE " & NomTable & " " & sReqUp & " "
      ' With an empty sReqWhere the UPDATE applies to every row of the table.
      If sReqWhere <> "" Then
         If InStr(sReqWhere, "WHERE") = 0 Then
            req = req & "WHERE "
         End If
      End If
      req = req & sReqWhere & " "

      'executer la requete
      SqlExecute(db, req, TempsExecuteSql, 0, flgRetourSansMessage)

   End Sub

   Public Sub SqlDelete(ByRef db As Database, ByRef sTableName As String,
                        Optional ByRef sReqWhere As String = "",
                        Optional ByRef TempsExecuteSql As Integer = 0)

      Dim req As String

      req = "DELETE * FROM " & sTableName & " "

      ' With an empty sReqWhere every row of the table is deleted.
      If sReqWhere <> "" Then
         If InStr(sReqWhere, "WHERE") = 0 Then
            req = req & "WHERE "
         End If
      End If
      req = req & sReqWhere

      SqlExecute(db, req, TempsExecuteSql)

   End Sub


   Public Function SqlStr(Chaine As Object) As String
      'ajoute une deuxieme apostrophe " ' " au lieu de la simple d'un texte

      Dim s As String
      Dim s1 As String

      ' DBNull gives an empty string. Each apostrophe is doubled so the text can sit inside a
      ' '...' literal, e.g. O'Neil becomes O''Neil.
      If IsDBNull(Chaine) Then
         s1 = ""
      Else
         s1 = Chaine
      End If

      s = Replace(s1, "'", "''")

      SqlStr = s

   End Function


   Public Function SqlAutoNum(ByRef db As Database, ByRef sTableName As String,
                              Optional ByRef sFieldNum As String = "num") As Integer
      Dim rs As Recordset

      ' The brackets let the field name contain spaces or other characters.
      rs = SqlSelect(db, sTableName, , , "MAX([" & sFieldNum & "])")
      If rs.RecordCount <> 1 Then
         'probleme: debugger la table qui plante
         Call StopDev("")
      End If
      ' MAX is Null on an empty table, so numbering starts at 1. Example: MAX 41 gives 42. The
      ' value is not reserved, so two inserts can get the same number, which is why SqlInsert
      ' retries on 3022.
      SqlAutoNum = RemplaceNull(rs.Fields(0).Value, 0) + 1
      rs.Close()
      rs = Nothing

   End Function

   Public Function SqlCtrlDate(ByRef sDateIn As String) As String

      On Error Resume Next

      ' mm/dd/yyyy is the order Jet reads in date literals. The caller adds the # signs.
      SqlCtrlDate = VB6.Format(sDateIn, "mm/dd/yyyy")
      If Err.Number <> 0 Then
         Call MsgDefaut("Erreur SqlCtrlDate: " &
                        "sDateIn= " & sDateIn & vbCrLf & vbCrLf &
                        "Erreur n° " & Err.Number & " " & Err.Description, "", "Erreur Logiciel Teltarex", True, True, True, True)
      End If

   End Function

   Public Sub SqlInit()

      'PEM DE LA SELECTION
      ReDim sReqF(0)
      ReDim sReqV(0)
      ReDim sReqT(0)

   End Sub

   'Note: on envoie des valeurs en args deliberement plutot que des champs index ou reference, pour eviter des dereglements
   ' entre des tables differentes

   '---------------------------
   '<sReqFieldName(i)> = <sReqValue(i)>
   '---------------------------
   'sReqFieldName: non du champ direct ou indirect: exemple: Adherants.Nom
   'sReqValue: valeur du champ
   Public Function SqlAjout(sReqFieldName As String, ReqValue As Object,
            Optional FlgPasControleString As Boolean = False) As String

      Dim v As String
      Dim sField As String

      Dim i As Short
      Dim TypeVb As Short

      v = ""
      TypeVb = VarType(ReqValue)

      'sField = sReqFieldName avec un espace devant et derriere
      sField = " " & sReqFieldName & " "
      ' Brackets in the name would clash with the brackets added for "date" below.
      If InStr(sField, "[") > 0 Or InStr(sField, "]") > 0 Then
         Call StopDev("sReqField: " & sField)
      End If
      'substituer l'equivalent sql de date
      i = InStr(sField, " date ")
      ' The name is padded with spaces so only a whole word "date" is bracketed, because DATE
      ' is a reserved word in Jet SQL. Example: " date " found at i keeps Left(i) = " ",
      ' inserts "[date]" and continues at i+5, giving "[date]" once trimmed. "Adherants.date"
      ' is left unchanged because the word follows a point.
      If i > 0 Then sField = Left(sField, i) & "[date]" & Mid(sField, i + 5)
      sField = Mid(sField, 2, Len(sField) - 2)

      Select Case TypeVb
         Case VariantType.Short, VariantType.Integer, VariantType.Byte, VariantType.Long
            v = ReqValue
         Case VariantType.Single, VariantType.Double
            ' CStr follows the current culture and may use a comma, which SqlCtrlSepDecimal
            ' turns into a point.
            v = SqlCtrlSepDecimal(CStr(ReqValue))
         Case VariantType.String
            v = ReqValue
            If Not FlgPasControleString Then
               ' The value is quoted below, so a quote the caller already added would be
               ' doubled by SqlStr. FlgPasControleString keeps such quotes as text.
               If v <> "" And Left(v, 1) = "'" Then
                  v = Mid(v, 2)
                  Call StopDev("")
               End If
               If v <> "" And Right(v, 1) = "'" Then
                  v = Mid(v, 1, Len(v) - 1)
                  Call StopDev("")
               End If
            End If
            v = "'" & SqlStr(v) & "'"
            If InStr(sField, "#") > 0 Then
               Call StopDev("sReqField: " & sField)
            End If

         Case VariantType.Boolean
            'True et False donnent le booleen en Sql
            If ReqValue Then v = "True" Else v = "False"
         Case VariantType.Date
            'on cale que sur le format us  'mois/jour/annee
            v = VB6.Format(ReqValue, "dd/mm/yyyy hh:mm:ss")
            ' The text is built as dd/mm/yyyy hh:mm:ss and then the first two parts are
            ' swapped: Mid(v,4,3) is "mm/", Mid(v,1,3) is "dd/", and Mid(v,7) is the year and
            ' time. The result is mm/dd/yyyy hh:mm:ss, the order Jet reads between # signs.
            v = Mid(v, 4, 3) & Mid(v, 1, 3) & Mid(v, 7)
            ' A midnight time is dropped, so a date with no time gives "#mm/dd/yyyy#".
            If Mid(v, 12) = "00:00:00" Then v = Mid(v, 1, 10)
            v = "#" & v & "#"
         Case Else
            Call MsgDefaut("Erreur SqlAjout: VarType(ReqValue) = " & VarType(ReqValue), "", "Erreur SqlAjout", True, True, True, True)
      End Select
      'on rajoute ces nouvelles valeurs dans le pem de selection
      ReDim Preserve sReqF(UBound(sReqF) + 1)
      sReqF(UBound(sReqF)) = sField
      ReDim Preserve sReqV(UBound(sReqV) + 1)
      sReqV(UBound(sReqV)) = v
      ReDim Preserve sReqT(UBound(sReqT) + 1)
      sReqT(UBound(sReqT)) = TypeVb

      'et on rend la valeur de la chaine
      SqlAjout = v

   End Function


   Public Function SqlTestPresenceEnr(db As Database, sTableName As String, NumEnr As Integer) As Boolean

      Dim sReqWhere As String
      Dim r As Recordset

      'selection d'enregistrement particulier dans la base
      sReqWhere = "num = " & NumEnr
      r = SqlSelect(db, sTableName, sReqWhere)
      ' True as soon as at least one record has this num.
      SqlTestPresenceEnr = (r.RecordCount >= 1)
      r.Close()
      r = Nothing

   End Function

   Public Function SqlTestTableExclue(ByRef table_name As String) As Boolean

      Dim flgOk As Boolean

      flgOk = False

      ' Exact names only. Any other name returns False.
      Select Case table_name
         Case "arl_dre_data"
            flgOk = True
         Case "arl_fse_data"
            flgOk = True
         Case "dre_data"
            flgOk = True
         Case "facture_data"
            flgOk = True
         Case "fichier_arl_dre_data"
            flgOk = True
         Case "fichier_arl_fse_data"
            flgOk = True
         Case "fichier_dre_data"
            flgOk = True
         Case "fichier_fse_data"
            flgOk = True
         Case "fichier_rsp_dre_data"
            flgOk = True
         Case "fichier_rsp_fse_data"
            flgOk = True
         Case "fse_data"
            flgOk = True
         Case "lot_dre_data"
            flgOk = True
         Case "lot_fse_data"
            flgOk = True
         Case "rsp_dre_data"
            flgOk = True
         Case "rsp_fse_data"
            flgOk = True
         Case "medecin_base"
            flgOk = True
         Case "consult_data"
            flgOk = True
      End Select

      SqlTestTableExclue = flgOk

   End Function

   Public Function SqlCount(ByRef db As Database, ByRef NomTable As String) As Integer
      Dim r As Recordset

      ' COUNT(*) over the whole of NomTable, with no filter.
      r = SqlSelect(db, NomTable, , , "COUNT(*)")
      SqlCount = r.Fields(0).Value
      r.Close()
      r = Nothing

   End Function

End Module
