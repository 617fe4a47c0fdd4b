' Provides string helpers for the rest of the program. It reads fields from delimited strings
' whose parse cursor is stored in a header inside the string itself (Extr, ExtrFin, ExtrNum,
' ExtrBool). It packs strings into two compressed text layouts and unpacks them, and those layouts
' are read back with Extr. It also pads and truncates text, prices and numbers to fixed widths,
' builds nested error messages in sep0-delimited form, and does small conversions. Option Compare
' Text makes every InStr and "=" in the module case-insensitive unless a compare method is given.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module baschaine
	
	''' <summary>
	''' extr_fin treats a leading "*" as the start of its own four-digit cursor header.
	''' </summary>
	Public Const sep As String = "*" 'gestion d'erreur vb => VBSep = 219 "*"
	''' <summary>
	''' Has three uses: it delimits the packed error text built by AjouteLibelleErreurPrecedent, it
	''' delimits the position list in CompresseChaine output, and Extr replaces an empty string with
	''' two of these.
	''' </summary>
	Public Const sep0 As String = "¤" '?? => Sep0 = 164 "¤"
	'caractère au dessus de 219 utilisé pour l'affichage
	Public Const sep1 As String = "|" ' = 124 pour separer des chaines		(Alt-219 sur le bon clavier)
	''' <summary>
	''' Separates the numbers in the header that CompresseChaineAvecSep1 writes.
	''' </summary>
	Public Const sep2 As String = "~" ' = 253 pour separer des tableaux		(Alt-219 sur le bon clavier)
	
	''' <summary>
	''' In SepSuivant it follows sep2 in the separator chain.
	''' </summary>
	Public Const sep_texte As String = "@"
	
	Public Tabul As String
	
	Public Const DateEuro As String = "01/01/2002"
	Public FlgPhaseEuro As Boolean
	Public Const IdPhaseForceUnite As Short = -1
	Public Const IdPhaseFranc As Short = 0
	Public Const IdPhaseEuro As Short = 2
	
	'--- Compress gestion d'une chaine en BD
	Public SepExtr As New VB6.FixedLengthString(1) 'Separateur d'extraction (utilisé dans "extr")
	Public Sep3 As New VB6.FixedLengthString(1) 'Separateur d'extraction (utilisé dans "extr")
	Public Sep4 As New VB6.FixedLengthString(1) 'Separateur d'extraction (utilisé dans "extr")
	Public Sep5 As New VB6.FixedLengthString(1) 'Separateur d'extraction (utilisé dans "extr")
	Public SepTableau As String = vbTab 'Séparateur régissant la délimitation des chaînes dans les tableaux concaténés
	''' <summary>
	''' Chr(8) is below 10, so CompresseChaine strips it from the compressed payload. It therefore
	''' can only appear as a delimiter in that layout.
	''' </summary>
	Public SepCompress As String = Chr(8)
	
	''' <summary>
	''' CtrlSepDeci replaces every AutreSepDeci character with this one.
	''' </summary>
	Public SepDeci As String
	Public AutreSepDeci As String
	
	
	''' <summary>
	''' Compresses the input and strips out the Chr(0) characters so the result can live in a text
	''' column. The removed positions are recorded in a header that DeCompresseChaine uses to put
	''' them back.
	''' </summary>
	Function CompresseChaineAvecSep1(ByRef ChaineNonCompresse As String, Optional ByRef FlgCompresseChaine As Boolean = True) As String
		Dim curPos As Integer
		Dim e As String
		Dim strRes As String
		' An empty input, or a False flag, is returned unchanged. DeCompresseChaine passes back
		' any string that does not start with sep1 or SepCompress.
		If ChaineNonCompresse <> vbNullString And FlgCompresseChaine Then
			' A raw string starting with sep1 would be taken for this compressed layout by
			' DeCompresseChaine, so StopDev is called before compressing it anyway.
			If Left(ChaineNonCompresse, 1) = sep1 Then
                StopDev()
			End If
			strRes = zzzCompresseString(ChaineNonCompresse)
			e = vbNullString
			' Each pass removes the first remaining Chr(0) and records its position in the already
			' shortened string. Later positions are prepended, so the list reads newest first.
			' Example: "ab\0c\0" gives positions 3 then 4, stored as "~4~3".
			Do 
				curPos = InStr(strRes, Chr(0))
				If curPos = 0 Then Exit Do
				strRes = Mid(strRes, 1, curPos - 1) & Mid(strRes, curPos + 1)
				e = sep2 & curPos & e
			Loop 
			' Layout is "|~<original length><~pos…>~|<data>", for example "|~100~4~3~|…". The data
			' may contain "|" because the decoder only splits at the first two.
			CompresseChaineAvecSep1 = sep1 & sep2 & Len(ChaineNonCompresse) & e & sep2 & sep1 & strRes
		Else
			CompresseChaineAvecSep1 = ChaineNonCompresse
		End If
	End Function
	
	
	''' <summary>
	''' Calls compress2 at level 9 into a buffer of Chr(0) characters and keeps its first destLen
	''' characters.
	''' </summary>
	Public Function zzzCompresseString(ByRef ChaineNonCompresse As String) As String
		Dim z As String
		Dim srcLen As Integer
		Dim destLen As Integer
		Dim r As Integer
		srcLen = Len(ChaineNonCompresse)
		' The buffer is sized at the input length plus 1% plus 12. For example, 1000 characters
		' give 1022.
		destLen = srcLen + srcLen * 0.01 + 12
		z = New String(Chr(0), destLen)
		r = compress2(z, destLen, ChaineNonCompresse, Len(ChaineNonCompresse), 9)
		zzzCompresseString = Mid(z, 1, destLen)
	End Function
	
	''' <summary>
	''' Undoes zzzCompresseString. The caller must supply the exact original length, because the
	''' result is cut to that many characters.
	''' </summary>
	Public Function zzzDeCompresseString(ByRef ChaineCompresse As String, ByRef TailleOriginal As Integer) As String
        Dim destLen As Integer
		Dim z As String
		Dim r As Integer
		' The buffer is one character longer than the expected output. Only the first
		' TailleOriginal characters are returned.
		z = New String(Chr(0), TailleOriginal + 1)
		destLen = Len(z)
		r = uncompress(z, destLen, ChaineCompresse, Len(ChaineCompresse))
		zzzDeCompresseString = Mid(z, 1, TailleOriginal)
	End Function
	
	''' <summary>
	''' For example, "|" gives "|1234|1234|1234|1234|1234|": five fixed fields, each wrapped by the
	''' given separator.
	''' </summary>
	Public Function calcul_code_key(ByRef sep As String) As String
		calcul_code_key = sep & "1234" & sep & "1234" & sep & "1234" & sep & "1234" & sep & "1234" & sep
	End Function
	
	''' <summary>
	''' Repeats s n times. An n of zero or less returns an empty string.
	''' </summary>
	Public Function ChaineCaractere(ByRef s As String, ByRef n As Short) As String
		
		Dim i As Short
		
		ChaineCaractere = vbNullString
		For i = 1 To n
			ChaineCaractere = ChaineCaractere & s
		Next 
		
	End Function
	
	''' <summary>
	''' Normalises the decimal separator of a number-like value and returns it with its original
	''' VarType.
	''' </summary>
	Public Function CtrlSepDeci(ByRef Valeur As Object) As Object
		Dim pos As Short
		Dim p As Short
		Dim ValeurString As String
		Dim Lettre As String
		CtrlSepDeci = Valeur
		ValeurString = CStr(Valeur)
		' The scan stops at the first character that is neither a digit nor one of the two
		' separators.
		For p = 1 To Len(ValeurString)
			Lettre = Mid(ValeurString, p, 1)
			If Lettre <> SepDeci And Lettre <> AutreSepDeci And Not (Asc(Lettre) >= 48 And Asc(Lettre) <= 57) Then
				Exit For
			End If
		Next 
		' A character that failed the scan (a minus sign, a space or a letter) makes the value
		' come back untouched.
		If p <= Len(ValeurString) Then Exit Function
		
		' Each AutreSepDeci becomes SepDeci, and one at the very start first gets a "0" prefix.
		' Example, with SepDeci "," and AutreSepDeci ".": ".5" becomes "0.5", then "0,5".
		While True
			pos = InStr(ValeurString, AutreSepDeci)
			If pos = 0 Then Exit While
			If pos = 1 Then
				ValeurString = "0" & ValeurString
			Else
				ValeurString = Left(ValeurString, pos - 1) & SepDeci & Mid(ValeurString, pos + 1)
			End If
		End While
		' Converts the cleaned string back to the numeric type of the argument, so the locale must
		' accept SepDeci for CByte, CSng and the like.
		Select Case VarType(Valeur)
			Case VariantType.String
				CtrlSepDeci = ValeurString
			Case VariantType.Byte
				CtrlSepDeci = CByte(ValeurString)
			Case VariantType.Short
				CtrlSepDeci = CShort(ValeurString)
			Case VariantType.Integer
				CtrlSepDeci = CInt(ValeurString)
			Case VariantType.Single
				CtrlSepDeci = CSng(ValeurString)
			Case VariantType.Double
				CtrlSepDeci = CDbl(ValeurString)
			' Any other type is returned as the cleaned string, and a message box shows its
			' VarType.
			Case Else
				CtrlSepDeci = ValeurString
                MsgBox("VarType(valeur): " & VarType(Valeur))
		End Select
		
	End Function
	
	''' <summary>
	''' Divides a byte count by 1024 three times and formats it with NbDecimal digits after the
	''' point, followed by " Go".
	''' </summary>
	Public Function AffichageEnGo(ByRef TailleEnOctet As Long, Optional ByRef NbDecimal As Object = 0) As String
		Dim Format_Renamed As String
		Dim i As Short
		Dim Valeur As Decimal
		Valeur = TailleEnOctet
		Format_Renamed = "# ##0"
		' The default of 0 adds no decimal part. For example, 2 builds "# ##0.00 Go".
		If NbDecimal > 0 Then
			Format_Renamed = Format_Renamed & "."
			For i = 1 To NbDecimal
				Format_Renamed = Format_Renamed & "0"
			Next 
		End If
		Format_Renamed = Format_Renamed & " Go"
		' For example, 1610612736 bytes is exactly 1.5 before formatting.
		AffichageEnGo = VB6.Format(Valeur / 1024 / 1024 / 1024, Format_Renamed)
		
		
	End Function
	
	''' <summary>
	''' Returns the first sep0-delimited field of packed text from AjouteLibelleErreurPrecedent.
	''' Plain text is returned as is.
	''' </summary>
	Public Function ExtrLibelleErreur(ByVal LibelleErreur As String) As String
        If Mid(LibelleErreur, 1, 1) = sep0 Then
            ExtrLibelleErreur = Extr(LibelleErreur, 0)
        Else
            ExtrLibelleErreur = LibelleErreur
        End If
	End Function
	
	''' <summary>
	''' Right-aligns s in n characters. The optional arguments are the fill character (a space by
	''' default), j leading blanks and k trailing blanks. Text longer than n - j - k keeps its
	''' leftmost characters, and n must be at least j + k because Left rejects a negative length.
	''' </summary>
	Public Function chaine_cadre_droite(ByRef s As String, ByRef n As Short, Optional ByRef nn0 As Object = Nothing, Optional ByRef nn1 As Object = Nothing, Optional ByRef nn2 As Object = Nothing) As String
		Dim c As New VB6.FixedLengthString(1)
		Dim b As String
		Dim j As Short
		Dim k As Short
		If System.Object.ReferenceEquals(nn0, Nothing) Then
			c.Value = " "
		Else
			c.Value = CStr(nn0)
		End If
		If System.Object.ReferenceEquals(nn1, Nothing) Then
			j = 0
		Else
			j = CShort(nn1)
		End If
		If System.Object.ReferenceEquals(nn2, Nothing) Then
			k = 0
		Else
			k = CShort(nn2)
		End If
		If VarType(s) = VariantType.String Then
			b = VB.Left(s, n - j - k)
		Else
			b = VB.Left(VB6.Format(s), n - j - k)
		End If
		' Example: s "42", n 6, fill "0", j 1 gives b "42" and 6-2-1 = 3 fill characters, so the
		' result is " 00042".
		chaine_cadre_droite = Space(j) & ChaineCarac(c.Value, n - Len(b) - j - k) & b & Space(k)
	End Function
	
	''' <summary>
	''' Left-aligned counterpart. Example: "ab", 5, "." gives "ab...". The sum of NbBlancDebut and
	''' NbBlancFin must not exceed TailleChaine.
	''' </summary>
	Public Function ChaineCadreGauche(ByVal s As String, ByRef TailleChaine As Short, Optional ByVal CaractereRemplissage As String = " ", Optional ByVal NbBlancDebut As Short = 0, Optional ByVal NbBlancFin As Short = 0) As String
		
		Dim ch As String
		ch = Mid(s, 1, TailleChaine - NbBlancDebut - NbBlancFin)
        ChaineCadreGauche = Space(NbBlancDebut) & ch & ChaineCarac(CaractereRemplissage, TailleChaine - Len(ch) - NbBlancDebut - NbBlancFin) & Space(NbBlancFin)
		
	End Function
	''' <summary>
	''' Resolves each "(s)" or "(x)" marker. When nb is above 1 the letter is kept without its
	''' brackets; otherwise the marker is dropped. Example: "fichier(s) copié(s)" gives "fichiers
	''' copiés" for 2 and "fichier copié" for 1 or 0.
	''' </summary>
	Public Function GestionPluriel(ByVal Chaine As String, ByVal nb As Integer) As String
		Dim ch As String
		Dim s As String
		Dim pos1 As Short
		ch = Chaine
		While True
			' Under Option Compare Text the search ignores case, so "(S)" also matches. All "(s)"
			' markers are resolved before any "(x)".
			pos1 = InStr(UCase(ch), "(s)")
			If pos1 = 0 Then
				pos1 = InStr(UCase(ch), "(x)")
				If pos1 = 0 Then Exit While
			End If
			If pos1 > 1 Then
				s = Mid(ch, 1, pos1 - 1)
			Else
				s = ""
			End If
			If nb > 1 Then
				s = s & Mid(ch, pos1 + 1, 1)
			End If
			' A marker at the very end (pos1 = Len - 2) has nothing after it to append.
			If pos1 < Len(ch) - 2 Then
				s = s & Mid(ch, pos1 + 3)
			End If
			ch = s
		End While
		GestionPluriel = ch
	End Function
	
	''' <summary>
	''' Right-aligns s like chaine_cadre_droite. It also accepts objects with a Value property, maps
	''' a Null through RemplaceNull to "Null", and can normalise the decimal separator.
	''' </summary>
	Public Function ChaineCadreDroite(ByVal s As Object, ByVal LongueurDeLaChaine As Short, Optional ByVal CaractereRemplissage As String = " ", Optional ByVal nbBlancGauche As Short = 0, Optional ByVal nbBlancDroite As Short = 0, Optional ByVal FlgCtrlSepDeci As Boolean = False) As String
		
		' Complete par des blancs ou un caractère paramètre  ___end
		Dim b As String
		Dim k As Object
		
		' Strings and the listed numeric types are used directly. Anything else is read late-bound
		' through its value property.
		If TypeOf s Is String Then
			b = VB.Left(RemplaceNull(s, "Null"), LongueurDeLaChaine - nbBlancGauche - nbBlancDroite)
		ElseIf TypeOf s Is Integer Or TypeOf s Is Long Or TypeOf s Is Double Or TypeOf s Is Short Then 
			b = VB.Left(s, LongueurDeLaChaine - nbBlancGauche - nbBlancDroite)
		Else 
			b = VB.Left(RemplaceNull(s.value, "Null"), LongueurDeLaChaine - nbBlancGauche - nbBlancDroite)
		End If
		
		' The CtrlSepDeci result becomes the text to pad. A "0" it prepends makes b one character
		' longer, so the padding loses one.
		If FlgCtrlSepDeci Then
			k = b
			Dim v1 As Object = CtrlSepDeci(k)
            b = CStr(k)
            b = v1
		End If
		
		' The fill count is worked out from the final text length, and ChaineCaractere returns
		' nothing for counts of zero or below.
		ChaineCadreDroite = Space(nbBlancGauche) & ChaineCaractere(CaractereRemplissage, LongueurDeLaChaine - Len(b) - nbBlancGauche - nbBlancDroite) & b & Space(nbBlancDroite)
		
	End Function
	
	''' <summary>
	''' Left-aligned counterpart of chaine_cadre_droite: blanks, text, fill, blanks. Non-string
	''' values are formatted first with VB6.Format.
	''' </summary>
	Public Function chaine_cadre_gauche(ByRef s As Object, ByRef n As Short, Optional ByRef nn0 As Object = Nothing, Optional ByRef nn1 As Object = Nothing, Optional ByRef nn2 As Object = Nothing) As String
		
		Dim c As New VB6.FixedLengthString(1)
		Dim b As String
		Dim j As Short
		Dim k As Short
		If System.Object.ReferenceEquals(nn0, Nothing) Then
			c.Value = " "
		Else
			c.Value = nn0
		End If
		If System.Object.ReferenceEquals(nn1, Nothing) Then
			j = 0
		Else
			j = nn1
		End If
		If System.Object.ReferenceEquals(nn2, Nothing) Then
			k = 0
		Else
			k = nn2
		End If
		If VarType(s) = VariantType.String Then
			b = VB.Left(s, n - j - k)
		Else
			b = VB.Left(VB6.Format(s), n - j - k)
		End If
		chaine_cadre_gauche = Space(j) & b & ChaineCarac(c.Value, n - Len(b) - j - k) & Space(k)
	End Function
	
	''' <summary>
	''' Same as ChaineCaractere. Both padding families rely on it returning an empty string for
	''' counts of zero or below.
	''' </summary>
	Public Function ChaineCarac(ByRef s As String, ByRef n As Short) As String
		Dim i As Short
		ChaineCarac = vbNullString
		For i = 1 To n
			ChaineCarac = ChaineCarac & s
		Next 
	End Function
	
	''' <summary>
	''' Splits the text on vbNewLine and prefixes every line with the same number of spaces. A
	''' trailing newline yields a last line made only of the indent. Example: "a" &amp; vbNewLine
	''' &amp; "b" with 2 gives "  a", newline, "  b".
	''' </summary>
	Public Function MiseEnFormeChaine(ByVal Chaine As String, ByRef NbBlancPourRetrait As Short) As String
		Dim i As Short
		Dim pos As Short
		Dim s As String
		Dim T() As String
		ReDim T(0)
		
		s = Chaine
		' Each pass stores the text up to the next CR LF in the last slot and moves past the
		' two-character break.
		While True
			T(UBound(T)) = s
			pos = InStr(s, vbNewLine)
			If pos = 0 Then Exit While
			T(UBound(T)) = Left(s, pos - 1)
			ReDim Preserve T(UBound(T) + 1)
			s = Mid(s, pos + 2)
		End While
		MiseEnFormeChaine = vbNullString
		For i = 0 To UBound(T)
			If i > 0 Then MiseEnFormeChaine = MiseEnFormeChaine & vbNewLine
			MiseEnFormeChaine = MiseEnFormeChaine & Space(NbBlancPourRetrait) & T(i)
		Next 
		
	End Function

    ''' <summary>
    ''' Reverses both compressed layouts, chosen by the first character. Null input becomes an empty
    ''' string, and text with neither marker is returned unchanged.
    ''' </summary>
    Function DeCompresseChaine(ByVal ChaineCompresse) As String
        Dim s1 As String
        Dim s2 As String
        Dim s3 As String
        Dim sChaine As String
        Dim TailleOriginal As Integer
        Dim e As Integer
        Dim code As Integer
        Dim temp As String
        Dim s3Prise As String
        DeCompresseChaine = vbNullString
        sChaine = RemplaceNull(ChaineCompresse, vbNullString)
        If sChaine <> vbNullString Then
            s2 = sChaine
            ' sep1 layout from CompresseChaineAvecSep1. The first Extr takes the header between
            ' the first two "|" characters, such as "~100~4~3~".
            If Left(s2, 1) = sep1 Then
                s1 = Extr(s2)
                TailleOriginal = ExtrNum(s1)
                ' ExtrFin returns the rest of the string from the second "|". Mid drops that "|",
                ' leaving only the data.
                s2 = Mid(ExtrFin(s2), 2)
                ' The header lists positions newest first, so inserting each vbNullChar at its
                ' recorded position undoes the removals in reverse order. An empty field gives
                ' ExtrNum 0, which ends the loop.
                Do
                    code = ExtrNum(s1)
                    If code = 0 Then Exit Do
                    s2 = Mid(s2, 1, code - 1) & vbNullChar & Mid(s2, code)
                Loop
                DeCompresseChaine = zzzDeCompresseString(s2, TailleOriginal)
                ' In development mode the output is compressed again and compared with the input
                ' through CompareStringDev.
                If FlgDev Then
                    CompareStringDev(sChaine, CompresseChaineAvecSep1(DeCompresseChaine, True))
                End If
            ElseIf Left(s2, 1) = SepCompress Then
                TailleOriginal = ExtrNum(s2)
                s3 = Extr(s2)
                s2 = Extr(s2)
                Do
                    s3Prise = Extr(s3)
                    If s3Prise = vbNullString Then Exit Do
                    ' Each entry is one digit for the character code, because only codes 0–9 are
                    ' removed, followed by its position. Example: "82" puts Chr(8) back at
                    ' position 2.
                    code = Val(Mid(s3Prise, 2))
                    temp = Mid(s2, 1, code - 1) & Chr(Left(s3Prise, 1)) & Mid(s2, code)
                    e = Len(temp)
                    s2 = temp
                Loop
                DeCompresseChaine = zzzDeCompresseString(s2, TailleOriginal)
                If FlgDev Then CompareStringDev(sChaine, CompresseChaine(DeCompresseChaine))
            Else
                DeCompresseChaine = s2
            End If
        End If
		
	End Function
	
	''' <summary>
	''' Appends one CR LF unless the text already ends with one. An empty string stays empty.
	''' </summary>
	Public Function AjouteCrLf(ByRef Chaine As String) As String
		Dim s As String
		s = Chaine
		If Len(s) >= 2 Then
			If Right(s, 2) <> vbNewLine Then s = s & vbNewLine
		ElseIf Len(s) > 0 Then 
			s = s & vbNewLine
		End If
		AjouteCrLf = s
	End Function
	
	''' <summary>
	''' Makes the text end with exactly a blank line (two CR LF) when it is not empty. Example: "x"
	''' gives "x" followed by two CR LF.
	''' </summary>
	Public Function Ajoute2CrLf(ByRef Chaine As String) As String
		Dim s As String
		s = AjouteCrLf(Chaine)
		If Len(s) >= 4 Then
			If Right(s, 4) <> vbNewLine & vbNewLine Then s = s & vbNewLine
		ElseIf Len(s) > 0 Then 
			s = s & vbNewLine
		End If
		Ajoute2CrLf = s
	End Function
	
	''' <summary>
	''' Appends ChaineAjoute under the existing message, indented one level deeper. The result is
	''' packed as sep0 text sep0 step sep0 indent sep0 so that later calls can keep nesting.
	''' </summary>
	Public Function AjouteLibelleErreurPrecedent(ByVal LibelleErreur As String, ByVal ChaineAjoute As String) As String
		Dim TailleLibelle, CurTaille As Short
		Dim CurLibelle As String
		Dim strTemp As String
		' Packed input: the step is read from field 2, and the new indent is the stored indent
		' from field 3 plus that step.
		If Mid(LibelleErreur, 1, 1) = sep0 Then
			strTemp = LibelleErreur
			CurLibelle = Extr(strTemp)
			TailleLibelle = ExtrNum(strTemp)
			CurTaille = TailleLibelle + ExtrNum(strTemp)
		Else
			CurLibelle = LibelleErreur
			' Plain input starts a packing with a step of 3. Empty plain input gets indent 0 and
			' no blank line before the added text.
			TailleLibelle = 3
			If CurLibelle <> vbNullString Then
				CurTaille = TailleLibelle
			Else
				CurTaille = 0
			End If
		End If
        ' Example: plain "A" plus "B" gives "¤A" followed by two CR LF, then "   B¤3¤3¤". Adding
        ' "C" to that indents "C" by 6 spaces.
        AjouteLibelleErreurPrecedent = sep0 & Ajoute2CrLf(CurLibelle) & MiseEnFormeChaine(ExtrLibelleErreur(ChaineAjoute), CurTaille) & sep0 & TailleLibelle & sep0 & CurTaille & sep0
	End Function
	
	
	''' <summary>
	''' Compresses the input, then removes every character with a code below 10 from the result and
	''' records each one's code and position.
	''' </summary>
	Public Function CompresseChaine(ByRef ChaineNonCompresse As String, Optional ByRef FlgCompresseChaine As Boolean = True) As String
		Dim i, curPos As Integer
		Dim Src, z As String
		If ChaineNonCompresse <> vbNullString And FlgCompresseChaine Then
			' A raw string starting with either marker would be mistaken for compressed data by
			' DeCompresseChaine.
			If Left(ChaineNonCompresse, 1) = SepCompress Then StopDev()
			If Left(ChaineNonCompresse, 1) = sep1 Then StopDev()
			
			
			z = zzzCompresseString(ChaineNonCompresse)
			Src = vbNullString
			i = 1
			' i only advances when nothing is removed, so each recorded position refers to the
			' already shortened string. Example: "A", Chr(0), Chr(8), "B" records "¤02" then
			' "¤82", giving "AB" with list "¤82¤02¤".
			While i <= Len(z)
				If Asc(Mid(z, i, 1)) < 10 Then
					' remplace
					Src = sep0 & Asc(Mid(z, i, 1)) & i & Src
					z = Mid(z, 1, i - 1) & Mid(z, i + 1)
				Else
					i = i + 1
				End If
			End While
			If Src <> vbNullString Then Src = Src & sep0
			' Layout is Chr(8) length Chr(8) list Chr(8) data Chr(8). This is safe to split
			' because no Chr(8) is left in the data.
			z = SepCompress & Len(ChaineNonCompresse) & SepCompress & Src & SepCompress & z & SepCompress
			CompresseChaine = z
		Else
			CompresseChaine = ChaineNonCompresse
		End If
		
	End Function
	
	''' <summary>
	''' Joins t1 and t2 with a run of dots, as in a table of contents. All three branches yield n +
	''' 2 characters. Example: "Total", "12", 10 gives "Total ... 12".
	''' </summary>
	Public Function ajout_points(ByRef t1 As String, ByRef t2 As String, ByRef n As Short) As String
		Dim ch() As String
		If n <= Len(t1) + Len(t2) Then
			' Too narrow: t1 is cut so that t1, two spaces and t2 still fit in n + 2 characters. n
			' must be at least the length of t2.
			ajout_points = Left(t1, n - Len(t2)) & "  " & t2
		ElseIf n <= Len(t1) + Len(t2) + 2 Then 
			ajout_points = t1 & Space(n - Len(t1) - Len(t2) + 2) & t2
		Else
			ReDim ch(4)
			ch(0) = t1
			ch(1) = " "
			ch(2) = ChaineCarac(".", n - Len(t1) - Len(t2))
			ch(3) = " "
			ch(4) = t2
			ajout_points = ch(0) & ch(1) & ch(2) & ch(3) & ch(4)
		End If
	End Function
	
	''' <summary>
	''' Prints t on the late-bound object c, word-wrapped to w_max. Each paragraph's first line is
	''' indented by tab1 spaces and each wrapped line by tab2. It returns False as soon as
	''' c.CurrentY passes a positive height_max, and True once all text is printed.
	''' </summary>
	Public Function imprime_chaine(ByRef t As String, ByRef tab1 As Short, ByRef tab2 As Short, ByRef c As Object, ByRef w_max As Single, ByRef height_max As Single) As Boolean
		Dim j As Integer
		Dim w As Single
		Dim i, k, l As Integer
		Dim ch As String
		Dim nextsep As Boolean
		w = w_max
		imprime_chaine = False
		i = 1
		nextsep = True
		Do While i <= Len(t)
			If nextsep Then
				ch = Space(tab1)
			Else
				ch = Space(tab2)
			End If
			' l is set to the last character before the next CR LF, or to the end of the text.
			k = InStr(i, t, vbCrLf)
			If k > 0 Then
				nextsep = True
				l = k - 1
			Else
				nextsep = False
				l = Len(t)
			End If
			Do 
				' If TextWidth raises an error, j keeps this value above w and the line is treated
				' as too wide.
				j = w + 1
				On Error Resume Next
				j = c.TextWidth(ch & Mid(t, i, l - i + 1))
				On Error GoTo 0
				If j <= w Or i >= l Then Exit Do
				' Moves l back to the previous space. The following l - 1 leaves that space off
				' the line.
				While Not (Mid(t, l, 1) = " " Or i >= l)
					l = l - 1
				End While
				nextsep = False
				l = l - 1
			Loop 
			c.Print(ch & Mid(t, i, l - i + 1))
			If height_max > 0 And (c.CurrentY > height_max) Then
				Exit Function
			End If
			' A line that ended at a CR LF skips the two break characters. A wrapped line skips
			' the single space.
			If nextsep Then
				i = l + 3
			Else
				i = l + 2
			End If
		Loop
		imprime_chaine = True
	End Function
	
	''' <summary>
	''' Inserts a space after characters 1, 3, 5, 7 and 10 and stops after 13. Example:
	''' "1234567890123" gives "1 23 45 67 890 123".
	''' </summary>
	Public Function edit_num_ss(ByRef s As String) As String
		Dim i As Short
		Dim ch As String
		edit_num_ss = vbNullString
		For i = 1 To Len(s)
			ch = Mid(s, i, 1)
			edit_num_ss = edit_num_ss & ch
			If i = 1 Or i = 3 Or i = 5 Or i = 7 Or i = 10 Then
				edit_num_ss = edit_num_ss & " "
			End If
			If i = 13 Then Exit For
		Next 
	End Function
	
	''' <summary>
	''' Formats an amount. Optional f adds a currency suffix (default True), f1 chooses two decimals
	''' (default True) over a rounded whole number, and FlgEuro chooses euros over " F" (default
	''' False).
	''' </summary>
	Public Function prix_cadre(ByRef s As Object, Optional ByRef f As Object = Nothing, Optional ByRef f1 As Object = Nothing, Optional ByRef FlgEuro As Object = Nothing) As String
		Dim fr As Boolean
		Dim v As Decimal
		Dim ch As String
		Dim PourFrancs As Boolean
		Dim Edit As Boolean
		If System.Object.ReferenceEquals(f, Nothing) Then
			PourFrancs = True
		Else
			PourFrancs = f
		End If
		If System.Object.ReferenceEquals(f1, Nothing) Then
			Edit = True
		Else
			Edit = f1
		End If
		If System.Object.ReferenceEquals(FlgEuro, Nothing) Then
			fr = False
		Else
			fr = FlgEuro
		End If
		' If s cannot be converted, v stays 0 and "0.00" is formatted.
		On Error Resume Next
		v = s
		On Error GoTo 0
		If Edit Then
			ch = VB6.Format(v, "#,##0.00")
		Else
            ' Int(v + 0.5) rounds halves upward. For example, 2.5 gives 3 and -2.5 gives -2.
            ch = VB6.Format(Int(v + 0.5), "#,##0")
		End If
		If PourFrancs Then
			' " Euro " carries a trailing space so it is as wide as " Euros". The plural is used
			' only when the amount is outside -1..1.
			If fr Then
				If v > 1 Or v < -1 Then
					ch = ch & " Euros"
				Else
					ch = ch & " Euro "
				End If
			Else
				ch = ch & " F"
			End If
		End If
		prix_cadre = ch
	End Function
	
	''' <summary>
	''' Treats prix as hundredths. For example, "12345" gives 123.45, which is formatted with the
	''' default options and right-aligned in n characters.
	''' </summary>
	Public Function prix_cadre_droite(ByRef prix As Object, ByRef n As Short, Optional ByRef n1 As Object = Nothing, Optional ByRef n2 As Object = Nothing, Optional ByRef FlgEuro As Object = Nothing) As String
		Dim Montant As Double
		Montant = Val(prix) / 100
        Dim Montant_str As String = prix_cadre(Montant, Nothing, Nothing, FlgEuro)
        prix_cadre_droite = chaine_cadre_droite(Montant_str, n, " ", n1, n2)
    End Function
	
	''' <summary>
	''' Formats x with VB6.Format and left-aligns it.
	''' </summary>
	Public Function num_cadre_gauche(ByRef x As Object, ByRef n As Short, Optional ByRef nn1 As Object = Nothing, Optional ByRef nn2 As Object = Nothing) As String
		Dim z As Object
		z = VB6.Format(x)
		num_cadre_gauche = chaine_cadre_gauche(z, n, " ", nn1, nn2)
	End Function
	
	''' <summary>
	''' Formats x with VB6.Format and right-aligns it.
	''' </summary>
	Public Function num_cadre_droite(ByRef x As Object, ByRef n As Short, Optional ByRef nn1 As Object = Nothing, Optional ByRef nn2 As Object = Nothing) As String
		Dim z As String
		z = VB6.Format(x)
        num_cadre_droite = chaine_cadre_droite(z, n, " ", nn1, nn2)
    End Function
	
	''' <summary>
	''' Reverses prix_cadre's display formatting before CDbl. Text that is still not numeric after
	''' the clean-up makes CDbl throw.
	''' </summary>
	Public Function prix_valeur(ByRef v As Object) As Object
		Dim ch1 As String
		Dim ch As String
		Dim i As Short
		' enlever les blancs et le "F" de la valeur
		'v est un texte
		ch1 = v
		i = 1
		Do While i <= Len(ch1)
			' Removes spaces, non-breaking spaces (160) and "F". Under Option Compare Text a
			' lower-case "f" is removed too.
			If Mid(ch1, i, 1) = " " Or Mid(ch1, i, 1) = Chr(160) Or Mid(ch1, i, 1) = "F" Then
				ch = vbNullString
				If i > 1 Then
					ch = Mid(ch1, 1, i - 1)
				End If
				If i < Len(ch1) Then
                    ch = ch & Mid(ch1, i + 1)
                End If
				ch1 = ch
			Else
				i = i + 1
			End If
		Loop 
		prix_valeur = CDbl(ch1)
	End Function
	
	''' <summary>
	''' Replaces every autre_sep_deci with sep_deci. Unlike CtrlSepDeci, it does no digit check and
	''' adds no leading zero.
	''' </summary>
	Public Function verif_sep_deci(ByRef s As String) As String
		Dim pos As Short
		verif_sep_deci = s
		While True
			pos = InStr(verif_sep_deci, autre_sep_deci)
			If pos = 0 Then Exit Function
			verif_sep_deci = Mid(verif_sep_deci, 1, pos - 1) & sep_deci & Mid(verif_sep_deci, pos + 1)
		End While
	End Function
	
	''' <summary>
	''' Asc gives the ANSI code, so 192 to 255 are accented Latin letters mapped to their base
	''' letter, 223 to "B", the rest of that range to a space. Lower codes pass unchanged.
	''' </summary>
	Public Function EffaceAccent(ByVal s As String) As String
		Dim i, l As Short
		Dim ch As String
		EffaceAccent = vbNullString
		For i = 1 To Len(s)
			l = Asc(Mid(s, i, 1))
			ch = vbNullString
			If l > 191 Then
				Select Case l
					Case 192 To 198
						l = Asc("A")
					Case 224 To 230
						l = Asc("a")
					Case 199
						l = Asc("C")
					Case 231
						l = Asc("c")
					Case 200 To 203
						l = Asc("E")
					Case 232 To 235
						l = Asc("e")
					Case 204 To 207
						l = Asc("I")
					Case 236 To 239
						l = Asc("i")
					Case 208
						l = Asc("D")
					Case 240
						l = Asc("d")
					Case 209
						l = Asc("N")
					Case 241
						l = Asc("n")
					Case 210 To 214, 216
						l = Asc("O")
					Case 242 To 246, 248
						l = Asc("o")
					Case 217 To 220
						l = Asc("U")
					Case 249 To 252
						l = Asc("u")
					Case 221
						l = Asc("Y")
					Case 253, 255
						l = Asc("y")
					Case 223
						l = Asc("B")
					Case Else
						l = 32
				End Select
			End If
			' Each input character yields exactly one output character, so the length is
			' preserved.
			ch = ch & Chr(l)
			EffaceAccent = EffaceAccent & ch
		Next 
	End Function
	
	''' <summary>
	''' Turns a value into display text. Numbers, Booleans and Dates are converted as they are.
	''' Strings go through the maj options, and any other type, Long included, gives an empty
	''' string.
	''' </summary>
	Public Function reduc(ByVal t As Object, Optional ByRef maj_ As Object = Nothing) As String
		Dim ch As String
		Dim i As Short
		Dim Ajout, maj As Short
		
		reduc = vbNullString
		If System.Object.ReferenceEquals(maj_, Nothing) Then
			maj = 0
		Else
			maj = maj_
		End If
		Select Case VarType(t)
			Case VariantType.Short, VariantType.Integer, VariantType.Single, VariantType.Double, VariantType.Boolean, VariantType.Decimal, VariantType.Byte
				reduc = t
				
			Case VariantType.Date
				reduc = t
				
			Case VariantType.String
				ch = t
				' maj is a sum of flags: 40 cuts at the first vbNullChar, 20 keeps trailing spaces
				' (otherwise RTrim), and 10 turns "_" into spaces. Example: 53 means cut, trim,
				' underscores, then case rule 3.
				If maj >= 40 Then
					Ajout = InStr(ch, vbNullChar)
					If Ajout > 0 Then ch = Left(ch, Ajout - 1)
					maj = maj - 40
				End If
				If maj >= 20 Then
					maj = maj - 20
				Else
					ch = RTrim(ch)
				End If
				If maj >= 10 Then
					maj = maj - 10
					For i = 1 To Len(ch)
						If Mid(ch, i, 1) = "_" Then
							ch = Mid(ch, 1, i - 1) & " " & Mid(ch, i + 1)
						End If
					Next 
				End If
				' The remainder picks the case rule. Any value outside 0–4 leaves the result
				' empty.
				Select Case maj
					Case 0
						reduc = ch
					Case 1
						reduc = UCase(ch)
					Case 2
						reduc = LCase(ch)
					Case 3 ' minuscules sauf 1re lettre
						reduc = VB.Left(ch, 1)
						reduc = UCase(reduc) & LCase(Mid(ch, 2))
					Case 4 ' pas d'accent
						reduc = EffaceAccent(ch)
				End Select
				
			Case Else
				reduc = vbNullString
		End Select
		
	End Function
	
	''' <summary>
	''' Returns the n-th field counted from the current cursor and moves the cursor past it. An n of
	''' zero or less returns "".
	''' </summary>
	Public Function extr_n(ByRef s As Object, ByRef n As Short) As String
		Dim i As Short
        extr_n = ""
		For i = 1 To n
            extr_n = Extr(s)
		Next 
	End Function
	
	''' <summary>
	''' "vrai", "true" and "-1" are compared without regard to case, after trimming. Every other
	''' value, including an empty field, gives False.
	''' </summary>
	Public Function ExtrBool(ByRef s As String, Optional ByRef NbChaineSautee As Short = 0) As Boolean
		Dim Ch As String = Trim(Extr(s, NbChaineSautee))
		If Ch = "vrai" Or Ch = "true" Or Ch = "-1" Then
			ExtrBool = True
		Else
			ExtrBool = False
		End If
	End Function
	
	''' <summary>
	''' Returns the next field as a Double, or 0 when it is empty or not numeric.
	''' </summary>
	Public Function ExtrNum(ByRef s As String, Optional ByRef NbChaineSautee As Short = 0) As Object
        Dim Ch As String = Extr(s, NbChaineSautee)
		ExtrNum = 0
		On Error Resume Next
		If Ch <> vbNullString Then
			If IsNumeric(Ch) Then
				ExtrNum = CDbl(Ch)
			End If
		End If
	End Function
	
	''' <summary>
	''' Returns the rest of s from the cursor in its "*" plus four-digit header. A fresh string gets
	''' the header "*0006" added, so the whole original text is returned.
	''' </summary>
	Public Function extr_fin(ByRef s As String) As String
		Dim c As String
		Dim pos As Short
		'Utiliser extr pour concaténer des chaînes
		c = Left(s, 1)
		If c <> sep Then
			If Len(s) = 0 Then s = sep0 & sep0
			s = sep & "0006" & s
		End If
		c = Mid(s, 6, 1)
		pos = CShort(Val(Mid(s, 2, 5)))
		extr_fin = Mid(s, pos)
	End Function
	
	''' <summary>
	''' Skips NbChaineSautee fields, then returns the rest of s from the current cursor. The result
	''' starts with the separator character at that position.
	''' </summary>
	Public Function ExtrFin(ByRef s As String, Optional ByRef NbChaineSautee As Short = 0) As String
		Dim c As String
		Dim pos As Short
		Dim i As Short
		c = Left(s, 1)
		If c <> SepExtr.Value Then
			If Len(s) = 0 Then s = sep0 & sep0
			s = SepExtr.Value & "00007" & s
		End If
		
		For i = 1 To NbChaineSautee
            c = Extr(s)
        Next
        c = Mid(s, 7, 1)
        pos = CShort(Val(Mid(s, 2, 6)))
        ExtrFin = Mid(s, pos)
    End Function
	
	''' <summary>
	''' Returns the next field of s and stores the advanced cursor back in s. The header is
	''' SepExtr.Value plus five digits, and the separator is always the character at position 7, the
	''' first character of the original text.
	''' </summary>
	Public Function Extr(ByRef s As String, Optional ByRef NbChaineSautee As Short = 0) As String
		Dim pos, p As Integer
		Dim car As String
		Dim i As Short
		
		'Utiliser extr pour concaténer des chaînes
		If Left(s, 1) <> SepExtr.Value Then
			' A fresh string gets the header with cursor 7, pointing at its own first character.
			' An empty string becomes two sep0 characters, i.e. one empty field.
			If Len(s) = 0 Then s = sep0 & sep0
			s = SepExtr.Value & "00007" & s
		End If
		
		For i = 1 To NbChaineSautee
            car = Extr(s)
        Next
        
        car = Mid(s, 7, 1)
        ' Example: "|ab|c|" becomes header & "|ab|c|" with the cursor at 7. Successive calls
        ' return "ab" (cursor 10), then "c" (cursor 12), then "" for good.
        pos = CInt(Val(Mid(s, 2, 5)))
        
        If pos < Len(s) Then
            p = InStr(pos + 1, s, car, CompareMethod.Text)
            ' When the last field has no closing separator, one is appended to s so that the field
            ' can be cut.
            If p = 0 Then
                s = s & car
                p = Len(s)
            End If
            Extr = Mid(s, pos + 1, p - pos - 1)
            pos = p
        Else
            Extr = vbNullString
        End If
        ' The cursor is rewritten in place. The five-digit layout holds positions up to 99999.
        s = SepExtr.Value & VB6.Format(pos, "0000#") & Mid(s, 7)
    End Function
	
	''' <summary>
	''' Replaces every "??" with "01". For example, "??/??/1970" becomes "01/01/1970".
	''' </summary>
	Public Function complete_date_nais(ByRef sdate As String) As String
		Dim i As Short
		complete_date_nais = sdate
		For i = 1 To Len(complete_date_nais) - 1
			If Mid(complete_date_nais, i, 2) = "??" Then
				complete_date_nais = Mid(complete_date_nais, 1, i - 1) & "01" & Mid(complete_date_nais, i + 2)
			End If
		Next 
	End Function
	
	''' <summary>
	''' Each CR LF becomes a single space, so the lines are joined into one.
	''' </summary>
	Public Function suppr_crlf(ByRef s As String) As String
		suppr_crlf = s
		While True
			Dim p As Short = InStr(suppr_crlf, vbCrLf)
			If p = 0 Then Return suppr_crlf
			suppr_crlf = Left(suppr_crlf, p - 1) & " " & Mid(suppr_crlf, p + 2)
		End While
	End Function
	
	''' <summary>
	''' Returns True only when IsDate accepts s and it holds "day/month/…" with a day of 1–31 and a
	''' month of 1–12. "12/05/2020" passes, but "12/05" fails because no second "/" follows the
	''' month. Any error also gives False.
	''' </summary>
	Public Function IsDateModifie(ByRef s As Object) As Boolean
		Dim arg_Renamed As String
		Dim p As Short
		Dim n As Short
		' controle de saisie: si au format de date
		' on accepte jusqu'au mois
        ' a partir du moment ou l'on tape "jj/" on verifie que le jour est entre 1 et 31
        ' si oui et mois renseigne, on verifie que le mois est entre 1 et 12
		On Error GoTo Fin
        arg_Renamed = s
        If IsDate(arg_Renamed) Then
            p = InStr(arg_Renamed, "/")
            If p > 1 Then
                n = Val(Left(arg_Renamed, p - 1))
                If n < 1 Or n > 31 Then Exit Function
                arg_Renamed = Mid(s, p + 1)
                p = InStr(arg_Renamed, "/")
                If p > 1 Then
                    n = Val(Left(arg_Renamed, p - 1))
                    If n < 1 Or n > 12 Then Exit Function
                    IsDateModifie = True
                End If
            End If
        End If
Fin:
    End Function
	
	''' <summary>
	''' Keeps every character except spaces and "/", up to 15 characters, undoing the spacing added
	''' by edit_num_ss.
	''' </summary>
	Public Function comp_num_ss(ByRef s As String) As String
		Dim ss As String = ""
		Dim i As Short
		
		Dim Lg As Short = CShort(Len(s))
		For i = 1 To Lg
			If Mid(s, i, 1) <> " " And Mid(s, i, 1) <> "/" Then ss = ss & Mid(s, i, 1)
		Next 
		
		If Len(ss) > 15 Then ss = Mid(ss, 1, 15)
		Return ss
	End Function
	
	''' <summary>
	''' Replaces every match, ignoring case. The search restarts just after the inserted text.
	''' Example: "aXa" with "a" → "aa" gives "aaXaa" and does not loop.
	''' </summary>
	Public Function RemplaceChaine(ByRef sOrigine As String, ByRef sCherchee As String, ByRef sRemplace As String) As String
		Dim p As Integer
		RemplaceChaine = sOrigine
		p = 0
		While True
			p = InStr(p + 1, RemplaceChaine, sCherchee, CompareMethod.Text)
			If p = 0 Then Exit While
			RemplaceChaine = Left(RemplaceChaine, p - 1) & sRemplace & Mid(RemplaceChaine, p + Len(sCherchee))
			p = p + Len(sRemplace) - 1
		End While
	End Function
	
	Public Function TraductionString(ByRef Chaine As String) As String
		TraductionString = Chaine
	End Function
	
	''' <summary>
	''' Returns the separator one level after sep. Codes 2–9 step to the next code (below 2 is
	''' raised to 2 first, and above 9 still steps after StopDev). The printable ones cycle sep0 →
	''' "$" → sep1 → sep2 → sep_texte → "#" → sep0. Any other single character gives "", and an
	''' argument that is not one character gives Chr(3).
	''' </summary>
	Public Function SepSuivant(ByVal sep As String) As String
		SepSuivant = ""
		If Len(sep) = 1 Then
			If Asc(sep) < 20 Then
				' s1, s4 à s9
				If Asc(sep) < 2 Then
					StopDev()
					sep = Chr(2)
				End If
				If Asc(sep) > 9 Then StopDev()
				SepSuivant = Chr(Asc(sep) + 1)
			Else
				If sep = sep0 Then SepSuivant = "$"
				If sep = "$" Then SepSuivant = sep1
				If sep = sep1 Then SepSuivant = sep2
				If sep = sep2 Then SepSuivant = sep_texte
				If sep = sep_texte Then SepSuivant = "#"
				If sep = "#" Then SepSuivant = sep0
			End If
		Else
			StopDev()
			SepSuivant = Chr(3)
		End If
	End Function
End Module
