' Gathers general helpers for the BasSysteme module: trimming and centring strings, hexadecimal
' display, range checks that report the overflow, timing with the performance counter, reading and
' writing current-user registry values, scanning window titles and processes, and small array
' tools (swap, insert-if-absent, sort on a 2D array, rank probe). Option Compare Text makes string
' comparisons in this module ignore case. RetourEnumWindows and TestVbEncours share ListeWindows,
' whose element 0 holds the entry count as text. CalculTemps measures from a counter value
' produced by InitTemps or by its own previous call.
Option Compare Text

Partial Module BasSysteme
	
	''' <summary>
	''' Trims spaces, then drops one trailing comma, and repeats until neither remains; e.g. "a, ,,"
	''' becomes "a". Leading spaces are trimmed too, and an empty input returns "".
	''' </summary>
	Public Function SupprimeVirgule(ByRef s As Object) As String
		Dim S1 As String
        S1 = CStr(s)
		Do 
			S1 = Trim(S1)
			If S1 = "" Then Exit Do
			If Microsoft.VisualBasic.Right(S1, 1) <> "," Then Exit Do
			S1 = Mid(S1, 1, Len(S1) - 1)
		Loop 
		SupprimeVirgule = S1
	End Function
	
	
	''' <summary>
	''' Returns only the base Bias of the time-zone structure, which Windows defines as UTC minus
	''' local time in minutes (UTC+1 gives -60); the daylight-saving adjustment is not added.
	''' </summary>
	Public Function DecalageHoraireEnMinute() As Short
		Dim HeureTu As TIME_ZONE_INFORMATION
		With HeureTu
			Call GetTimeZoneInformation(HeureTu)
            DecalageHoraireEnMinute = CShort(HeureTu.Bias)
		End With
	End Function
	
	Public Function RetourEnumWindows(ByVal Hd As Integer, ByVal lParam As Integer) As Integer
		
		' Only calls with lParam 58 collect a title and return 1; any other lParam leaves the
		' result at 0.
		If lParam = 58 Then
			Dim titre As String
			Dim lg As Integer
			titre = Space(255)
			lg = GetWindowText(Hd, titre, Len(titre))
			If lg > 0 Then
				' The count is stored as text in element 0. It is incremented first and the array
				' grown to match, so the new title lands at that index; e.g. "2" becomes "3" and
				' the array becomes 0..3.
				ListeWindows(0) = CStr(Val(ListeWindows(0)) + 1)
				ReDim Preserve ListeWindows(CInt(ListeWindows(0)))
				ListeWindows(CInt(ListeWindows(0))) = Left(titre, lg)
			End If
			RetourEnumWindows = 1
		End If
		
	End Function
	
	''' <summary>
	''' Returns True when Vmin &lt;= Valeur &lt;= Vmax. Otherwise it appends a line to
	''' LibelleErreur, clamps Valeur if FlgModifValeur is set, and puts the signed excess in
	''' Debordement; e.g. Valeur 12 with Vmax 10 gives 2.
	''' </summary>
	Public Function ControleMinMax(ByRef Valeur As Object, ByRef Vmin As Object, ByRef Vmax As Object, Optional ByRef FlgModifValeur As Boolean = False, Optional ByRef LibelleErreur As String = "", Optional ByRef Debordement As Short = 0, Optional ByRef LibelleDetail As String = "") As Boolean
		Dim StError As Boolean
		Dim ValeurInitiale As Object = Valeur
		StError = Valeur >= Vmin And Valeur <= Vmax
		Debordement = 0
		If Not StError Then
			LibelleErreur = LibelleErreur & LibelleDetail & " V:" & Valeur & " Vmin:" & Vmin & " Vmax:" & Vmax & vbCrLf
			If Valeur < Vmin Then 
				If FlgModifValeur Then Valeur = Vmin
				' The sentinel is set before the subtraction, so if the excess does not fit a
				' Short, the error jump leaves IdMinInteger in Debordement.
				Debordement = IdMinInteger
				On Error GoTo Error_Renamed
				Debordement = ValeurInitiale - Vmin
			End If
			' When Valeur was clamped to Vmin above, this test sees the clamped value.
			If Valeur > Vmax Then 
				If FlgModifValeur Then Valeur = Vmax
				Debordement = IdMaxInteger
				On Error GoTo Error_Renamed
				Debordement = ValeurInitiale - Vmax
			End If
		End If
		ControleMinMax = StError
		Exit Function
		
' Reached only when the excess overflows. The function result is never assigned on this path, so
' it returns False, and the logged Valeur may already be clamped.
Error_Renamed: 
		AjoutJournal("ControleMinMax Valeur:" & Valeur & " Vmin:" & Vmin & " Vmax:" & Vmax & vbCrLf, False)
	End Function
	
	Public Function EditHex4(ByRef s As Object) As String
		'---------------------------------------------------------------------------------------------------------------------------
		' Edition des données sous forme Hexadécimale
		'---------------------------------------------------------------------------------------------------------------------------
		Dim I As Short
		Dim NbCar As Short
		Dim St As String
		Dim z As String
		St = ""
        ' Short arrays give, for each element, the hex of PoidsFortInteger then of
        ' PoidsFaibleInteger. Strings give the hex of each character code. Every part is padded to
        ' two digits and followed by a space, so the value 10 becomes "0A ".
        Select Case Microsoft.VisualBasic.VarType(s)
            Case vbArray + VariantType.Short
                NbCar = UBound(s)
                I = 0
                Do While I <= NbCar
                    z = Hex(PoidsFortInteger(s(I)))
                    If Len(z) = 1 Then St = St + "0"
                    St = St & z & " "
                    z = Hex(PoidsFaibleInteger(s(I)))
                    If Len(z) = 1 Then St = St + "0"
                    St = St & z & " "
                    I = I + 1
                Loop
                GoTo Etiq_Return
            Case vbString
                NbCar = Len(s)
                I = 1
                Do While I <= NbCar
                    z = Hex(Asc(Mid(CStr(s), I, 1)))
                    If Len(z) = 1 Then St = St + "0"
                    St = St & z & " "
                    I = I + 1
                Loop
                GoTo Etiq_Return

            Case Else
        End Select
        ' Scalars are first reduced to a Short: Integer through PoidsFaibleLong, and floating
        ' values through PoidsFaibleDouble and then PoidsFaibleLong.
        Select Case VarType(s)
            Case VariantType.Short
                I = s
            Case vbInteger
                I = PoidsFaibleLong(s)
            Case vbSingle, vbDouble
                Dim v As Integer = PoidsFaibleDouble(CDbl(s))
                I = PoidsFaibleLong(v)
            Case Else
                GoTo Err_Renamed
        End Select

        z = Hex(PoidsFortInteger(I))
		If Len(z) = 1 Then St = St + "0"
		St = St & z & " "
		z = Hex(PoidsFaibleInteger(I))
		If Len(z) = 1 Then St = St + "0"
		St = St & z & " "
		GoTo Etiq_Return

' Any other type shows its VarType in a message box and returns "".
Err_Renamed: 
		MsgBox("VarType(s): " & CStr(VarType(s)))

Etiq_Return: 
		EditHex4 = St
	End Function
	Public Function ChaineCentree(ByRef s As Object, ByRef LongueurDeLaChaine As Short, Optional ByRef CaractereRemplissage As String = " ", Optional ByRef nbBlancGauche As Short = 0, Optional ByRef nbBlancDroite As Short = 0) As String
		Dim Str As String
		Dim NbBlanc As Short
		Dim Nd As Short
		
		' Cuts s to the width left after the margins, then splits the remaining padding with the
		' smaller half on the left. For "abc" with width 10 and no margins, NbBlanc=(10-3)\2=3 and
		' Nd=4.
		Str = Left(s, LongueurDeLaChaine - nbBlancGauche - nbBlancDroite)
		NbBlanc = CShort((LongueurDeLaChaine - Len(Str) - nbBlancGauche - nbBlancDroite) \ 2)
		Nd = LongueurDeLaChaine - Len(Str) - nbBlancGauche - nbBlancDroite - NbBlanc
		ChaineCentree = Space(nbBlancGauche) & baschaine.ChaineCaractere(CaractereRemplissage, NbBlanc) & Str & baschaine.ChaineCaractere(CaractereRemplissage, Nd) & Space(nbBlancDroite)
	End Function
	
	Public Function EffaceBlancNumerique(ByRef s As String) As String
		Dim Str As String
		Dim I As Short
		Str = ""
		For I = 1 To Len(s)
			' Both ordinary and non-breaking (160) spaces are removed, so "1 234" becomes "1234".
			' A blank or empty input yields "0".
			If (Mid(s, I, 1) <> Chr(160)) And (Mid(s, I, 1) <> " ") Then Str = Str & Mid(s, I, 1)
		Next 
		If Str = "" Then Str = "0"
		EffaceBlancNumerique = Str
	End Function
	
	Public Sub InverseDansTableau(ByRef t As Object, ByRef i As Short, ByRef j As Short)
		Dim vTemp As Object
		vTemp = t(i)
		t(i) = t(j)
		t(j) = vTemp
	End Sub
	
	'-----------------------------------------------------------------------------------------
	'-----------------------------------------------------------------------------------------
	Public Function LectureCleDansBdr(ByRef KeyName As String, ByRef ValueName As String, ByRef Value As String) As Integer
		Dim Hkey As Integer
		Dim TypeVal As Integer
		Dim LgBuff As Integer
		
		'Lecture de la clé dans la base de données de la  base de registre
		
		'Attention: Cette function travaille sur la clé HKEY_CURRENT_USER
		'           donc dans le contexte de l'utilisateur, donc est peut incorrect dans les services
		Const HKEY_CURRENT_USER As Integer = &H80000001
		
		Value = ""
		LectureCleDansBdr = RegOpenKey(HKEY_CURRENT_USER, KeyName, Hkey)
		If LectureCleDansBdr <> 0 Then GoTo Error_Renamed
		LectureCleDansBdr = RegQueryValueEx(Hkey, ValueName, 0, 0, 0, LgBuff)
		If LectureCleDansBdr <> 0 Then RegCloseKey(Hkey) : GoTo Error_Renamed
		Value = New String(" "c, LgBuff)
		LectureCleDansBdr = RegQueryValueEx(Hkey, ValueName, 0, 0, Value, LgBuff)
		If LectureCleDansBdr <> 0 Then RegCloseKey(Hkey) : GoTo Error_Renamed
		LectureCleDansBdr = RegCloseKey(Hkey)
		If LectureCleDansBdr <> 0 Then GoTo Error_Renamed
		If Len(Value) > 0 Then
			' Registry strings include a terminating null character. It is removed here.
			If Asc(Microsoft.VisualBasic.Right(Value, 1)) = 0 Then Value = Left(Value, Len(Value) - 1)
		End If
' Both success and failure reach this label, but the message box appears only for a non-zero
' status.
Error_Renamed: 
		If LectureCleDansBdr <> 0 Then MsgBox("Erreur dans LectureCleDansBdr= " & LectureCleDansBdr & "   KeyName= " & KeyName & "   ValueName= " & ValueName & "   Value= " & Value)

	End Function

	'-----------------------------------------------------------------------------------------
	'-----------------------------------------------------------------------------------------
	Public Function EcritureCleDansBdr(ByRef KeyName As String, ByRef ValueName As String, ByRef Value As String) As Integer
		Dim Hkey As Integer
		Dim StVerif As String
		
		'Attention: Cette function travaille sur la clé HKEY_CURRENT_USER
		'           donc dans le contexte de l'utilisateur, donc est peut incorrect dans les services
		Const REG_SZ As Integer = 1
		Const HKEY_CURRENT_USER As Integer = &H80000001
		
		StVerif = ""
		EcritureCleDansBdr = RegOpenKey(HKEY_CURRENT_USER, KeyName, Hkey)
		If EcritureCleDansBdr <> 0 Then GoTo Error_Renamed
		EcritureCleDansBdr = RegSetValueEx(Hkey, ValueName, 0, REG_SZ, Value, Len(Value))
		If EcritureCleDansBdr <> 0 Then RegCloseKey(Hkey) : GoTo Error_Renamed
		EcritureCleDansBdr = RegCloseKey(Hkey)
		If EcritureCleDansBdr <> 0 Then GoTo Error_Renamed
		EcritureCleDansBdr = LectureCleDansBdr(KeyName, ValueName, StVerif)
		If EcritureCleDansBdr <> 0 Then GoTo Error_Renamed
		If StVerif <> Value Then EcritureCleDansBdr = -1
Error_Renamed: 
		If EcritureCleDansBdr <> 0 Then MsgBox("Erreur dans EcritureCleDansBdr= " & EcritureCleDansBdr & "   KeyName= " & KeyName & "   ValueName= " & ValueName & "   Value= " & Value & "   s= " & StVerif)
		
		
	End Function

	Public Function LibelleArrondi(ByRef IdTypeArrondi As Short) As String
		' An unknown rounding id gives an empty label.
		Select Case IdTypeArrondi
			Case IdArrondiInferieur
				LibelleArrondi = baschaine.TraductionString("inférieur")
			Case IdArrondiAuPlusPret
				LibelleArrondi = baschaine.TraductionString("au plus pret")
			Case IdArrondiSuperieur
				LibelleArrondi = baschaine.TraductionString("supérieur")
			Case Else
				LibelleArrondi = ""
		End Select
	End Function
	
	Public Sub MsgStop(ByRef libelle As String, Optional ByRef NameFunction As String = "?????", Optional ByRef FlgAfficheMsgBox As Boolean = True)
		Dim St As String
		Dim SfName As String
		
		' Errors are ignored while reading the active form and control. SfName is cleared before
		' each read, so a failed read adds nothing rather than repeating the previous name.
		On Error Resume Next
		St = ""
		SfName = ""
		SfName = Form.ActiveForm.Name
		If SfName <> "" Then St = St & "Form Active: " & SfName & vbCrLf
		SfName = ""
		SfName = Form.ActiveForm.ActiveControl.Name
		If SfName <> "" Then St = St & "Control Actif: " & SfName & vbCrLf
		If St <> "" Then St = St & vbCrLf
		On Error GoTo 0
		St = St & "Erreur dans " & NameFunction & vbCrLf
		St = St & libelle & vbCrLf
		' The text is always logged. The message box and StopDev follow only when FlgAfficheMsgBox
		' is True.
		AjoutJournal(St, FlgAfficheMsgBox)
		If FlgAfficheMsgBox Then
			MsgBox(St, MsgBoxStyle.Critical, baschaine.TraductionString("Arret dans ") & NameFunction)
			StopDev("")
		End If
	End Sub
	
	
	Public Function CalculTemps(ByRef TPrecedent As Decimal) As Integer
		Dim T As Decimal
		QueryPerformanceCounter(T)
		On Error Resume Next
		'Temps en milliseconde
		CalculTemps = CInt(((T - TPrecedent) / FrequenceClock) * 1000)
		' Because TPrecedent is updated even after an error, successive calls measure consecutive
		' intervals.
		TPrecedent = T
	End Function
	
	Public Function InitTemps() As Decimal
		QueryPerformanceCounter(InitTemps)
		' The start value is also kept in MemTempsDebut.
		MemTempsDebut = InitTemps
	End Function
	
	
	Public Function TestProcessEnCours(ByRef NomProcess As String) As Boolean
		Dim ProcessEncours As Object
        TestProcessEnCours = False
        ' Queries every process through WMI and stops at the first whose Caption equals
        ' NomProcess.
        For Each ProcessEncours In GetObject("winmgmts:").ExecQuery("Select * from Win32_Process")
            If ProcessEncours.Caption = NomProcess Then
                TestProcessEnCours = True
                Exit For
            End If
        Next
	End Function
	
	
	
	Public Function LibelleErreur(ByRef NumErr As Integer, ByRef DescriptionErr As String) As String
		LibelleErreur = baschaine.TraductionString("Erreur n° ") & CStr(NumErr) & " : " & DescriptionErr
	End Function
	
	Public Function TestVbEncours() As Boolean
		Dim i As Short
		
		ReDim ListeWindows(0)

		TestVbEncours = True
        ' Returns True at the first listed title containing the run-mode suffix, and False after
        ' scanning all entries.
        For i = 1 To Val(ListeWindows(0))
            If InStr(ListeWindows(i), " - Microsoft Visual Basic [exécution]", CompareMethod.Text) > 0 Then GoTo etiq_return
        Next 
        TestVbEncours = False
Etiq_Return: 

	End Function


    Public Sub TriAjout(ByRef x As Short, ByRef t() As Short)
        ' ajout de l'élément x dans le tableau t
        Dim i As Short

        ' t(0) holds the count, with the elements in 1..t(0). If the loop finds no match, it
        ' leaves i = t(0)+1.
        For i = 1 To t(0)
            If x = t(i) Then Exit For ' l'élément existe déjà
        Next i

        ' A new element is appended at the end and no reordering is done. For {2,5,7} with x 9,
        ' t(0) becomes 3 and the array is grown to 0..3; with x 7 nothing changes.
        If i > t(0) Then ' l'élément n'existe pas, il faut le créer
            t(0) = i
            If UBound(t) < i Then ReDim Preserve t(i)
            t(i) = x
        End If

    End Sub


    Public Sub Inversion(ByRef x1 As Object, ByRef x2 As Object)
        ' inversion de deux objet x1 et x2
        Dim tmp As Object

        tmp = x1
        x1 = x2
        x2 = tmp

    End Sub

    ''' <summary>
    ''' Sorts positions iDebut..iFin of the second dimension by the values in row Index1. It swaps
    ''' an out-of-order adjacent pair and steps back, otherwise it steps forward. For 3,1,2 the row
    ''' becomes 1,3,2, then 1,2,3.
    ''' </summary>
    Public Sub TriCroissant2d(ByRef tableau As Object, Optional ByRef Index1 As Object = Nothing, Optional ByRef NumDebut As Object = Nothing, Optional ByRef NumFin As Object = Nothing, Optional ByRef FlgDecalgeSurTourLesIndex As Boolean = True)
        ' tri Bulle à croissant
        Dim i, j As Short
        Dim iDebut As Integer
        Dim iFin As Integer
        Dim St As String

        If IsNothing(NumDebut) Then
            iDebut = LBound(tableau, 2)
        Else
            iDebut = Val(NumDebut)
        End If
        ' Out-of-range bounds are clamped to the array limits and reported through StopDev.
        If iDebut < LBound(tableau, 2) Then
            iDebut = LBound(tableau, 2)
            St = ""
            Call StopDev(St)
        End If
        If IsNothing(NumFin) Then
            iFin = UBound(tableau, 2)
        Else
            iFin = Val(NumFin)
        End If
        If iFin > UBound(tableau, 2) Then
            iFin = UBound(tableau, 2)
            St = ""
            Call StopDev(St)
        End If
        i = iDebut + 1
        If IsNothing(Index1) = False Then

            Do Until i > iFin
                ' Stepping back from the first pair would compare outside the range, so i is
                ' pushed forward again.
                If i <= iDebut Then i = iDebut + 1
                If tableau(Index1, i - 1) > tableau(Index1, i) Then
                    ' When the flag is set, entire columns move so that the other rows stay
                    ' aligned with the key row. Otherwise only the key row is permuted.
                    If FlgDecalgeSurTourLesIndex Then
                        For j = LBound(tableau, 1) To UBound(tableau, 1)
                            Call Inversion(tableau(j, i - 1), tableau(j, i))
                        Next
                    Else
                        Call Inversion(tableau(Index1, i - 1), tableau(Index1, i))
                    End If
                    i -= 1
                Else
                    i += 1
                End If
            Loop
        Else
            ' With no Index1, each row of the first dimension is sorted on its own, without moving
            ' the other rows.
            For i = LBound(tableau, 1) To UBound(tableau, 1)
                TriCroissant2d(tableau, i, NumDebut, NumFin, False)
            Next
        End If
    End Sub

    Public Function CalculDimensionTableau(ByRef tableau As Object) As Short
        Dim NbDimension As Short
        Dim St As Integer

        On Error GoTo Err_Renamed
        NbDimension = 0
        Do While True
            ' Probes UBound for dimensions 1, 2, … until one raises an error. A 2D array succeeds
            ' twice and returns 2, and a non-array returns 0.
            St = UBound(tableau, NbDimension + 1)
            NbDimension += 1
        Loop
Err_Renamed:
        ' Resume clears the pending error before the count is returned.
        Resume Fin
Fin:
        On Error GoTo 0
        CalculDimensionTableau = NbDimension
    End Function

End Module
