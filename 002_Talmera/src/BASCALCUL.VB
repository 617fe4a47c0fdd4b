Option Compare Text
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Module BasCalcul
	
	
    '--------------------------------------------------------------------------------
	' fonction de conversion Euro en Francs
	'--------------------------------------------------------------------------------
    Function ConvEuroFranc(ByVal euro As Integer) As Integer
		
		Dim franc As Double
		
		franc = euro * 6.55957 + 0.5
		ConvEuroFranc = System.Math.Floor(franc)
		
	End Function
	
	
	'-----------------------------------------------------------------------------
	' Nom           : NumeroSemaine
	'
	' Role          : Calcul du numero de semaine d'une date
	'
	' Entrée        : Datecomplete
	'
	' Sortie        : numero de semaine, 0 si la date est invalide
	'-----------------------------------------------------------------------------
	Function NumeroSemaine(ByVal Datecomplete As Object) As Short
		
		Dim debut As Integer
		
		On Error GoTo NumeroSemaine_err
		
        NumeroSemaine = 0
        debut = DateSerial(Year(CDate(Datecomplete)), Month(CDate(Datecomplete)), DateAndTime.Day(CDate(Datecomplete))).ToOADate - _
        DateSerial(Year(CDate(Datecomplete)), 1, 1).ToOADate
        NumeroSemaine = ((debut + Weekday(DateSerial(Year(CDate(Datecomplete)), 1, 1))) - 2) \ 7 + 1
        debut = (DateSerial(Year(DateTime.FromOADate(CDate(Datecomplete).ToOADate - (Weekday(DateTime.FromOADate(CDate(Datecomplete).ToOADate - 1)) - 4))), 1, 3).ToOADate)
        NumeroSemaine = Int((CDate(Datecomplete).ToOADate() - debut + Weekday(DateTime.FromOADate(debut)) + 5) / 7)
        Debug.Print("Semaine: " & CStr(NumeroSemaine) & " " & VB6.Format(CDate(Datecomplete), "dddd/mm/yyyy"))

NumeroSemaine_err: 
        Exit Function
	End Function
	
	'-----------------------------------------------------------------------------
	' Nom           : CalculCrc16
	'
	' Role          : fonction de controle par CRC
	'
	' Entrée        : s chaine
	'
	' Sortie        :  crc
	'-----------------------------------------------------------------------------
	Function CalculCrc16(ByVal s As String) As Integer
		
		Dim crc As Integer
		Dim i, j As Short
		Dim car, slen As Short
		
		slen = Len(s)
		crc = 65535
		For i = 0 To slen
			car = Asc(Mid(s, i))
			crc = crc Xor car
			For j = 1 To 8
				If (crc And 1) = 1 Then
					crc = DecalageDroiteInteger(crc)
					crc = crc Xor 40961
				Else
					crc = DecalageDroiteInteger(crc)
				End If
			Next j
		Next i
		If (crc < 0) Then
            CalculCrc16 = System.Math.Pow(2, 16) + crc
        Else
            CalculCrc16 = crc
        End If
		
	End Function
	'-----------------------------------------------------------------------------
	' Nom           : DecalageDroiteInteger
	'
	' Role          : decalage a droite d'un bit pour le controle par CRC
	'-----------------------------------------------------------------------------
	Function DecalageDroiteInteger(ByVal x As Short) As Short
		
		Dim tempo As Short
		
		tempo = Int(x / 2)
		If tempo < 0 Then tempo = tempo + 32768
		DecalageDroiteInteger = tempo
		
	End Function
	
	
	'--------------------------------------------------------------------------------
	' fonction de conversion Franc en Euro
	'--------------------------------------------------------------------------------
	Function ConvFrancEuro(ByVal montant As Integer) As Integer
		
		Dim franc As Double
		
		franc = montant / 6.55957
		ConvFrancEuro = System.Math.Floor(franc + 0.5)
		
	End Function
	
    '-----------------------------------------------------------------------------------
    ' calcul de l'age d'un patient
    ' retourne dans la variable globale de type int_variable :
    ' le nombre de jours depuis la naissance
    ' les nombres d'annees ou de mois (sous forme de decimal)
    ' retourne l'age en cours de saisie
    '
    ' arguments :
    ' s : date de naissance
    '     format de date : JJ/MM/AAAA (ou formats avec des jours inconnus)
    ' n1 : niveau de dtail maximum de la donne : jours 3, mois 2, anne 1 (valeur par dfaut)
    ' n2 : niveau  afficher : jours 3 (valeur par dfaut tant aucun), mois 2, anne 1
    ' s_date : date du jour (facultatif, date systme par dfaut)
    '-----------------------------------------------------------------------------------
    Function age_calcul(ByVal s As String, Optional n1 As Object = Nothing, Optional n2 As Object = Nothing, Optional s_date As Object = Nothing) As String
        Dim n As Short ' age en annees
        Dim m As Integer ' age en mois
        Dim j As Short ' age en jours
        Dim i As Short
        Dim niv1 As Short
        Dim niv2 As Short
        Dim s_duree As String
        Dim d_annee As String
        Dim p As Short
		
        age_calcul = ""

        If IsNothing(n1) Then
            niv1 = 1
        Else
            niv1 = CShort(n1)
        End If
        If IsNothing(n2) Then
            niv2 = 3
        Else
            niv2 = CShort(n2)
        End If
        If IsNothing(s_date) Then
            d_annee = BasSysteme.sDateJour
        Else
            d_annee = CStr(s_date)
        End If
        ' Remplacer ?? par 01 pour pouvoir calculer
        Do
            p = InStr(d_annee, "??")
            If p = 0 Then Exit Do
            d_annee = Mid(d_annee, 1, p - 1) & "01" & Mid(d_annee, p + 2)
        Loop

        nb_jours_age_patient = 0
        nb_annee_age_patient = 0
        nb_mois_age_patient = 0

        If Len(s) = 0 Then
            age_calcul = "0"
            Exit Function
        End If

        If Left(s, 2) = "??" Then
            nb_jours_age_patient = DateDiff(DateInterval.Day, CDate("01/01/" & Mid(s, 7, 4)), CDate(d_annee))
            nb_annee_age_patient = Int(nb_jours_age_patient / 365.25)
            nb_mois_age_patient = Int((nb_jours_age_patient * 12) / 365.25)
        Else

            Try
                If IsDate(s) Then
                    nb_jours_age_patient = DateDiff(DateInterval.Day, CDate(s), CDate(d_annee))
                Else
                    Dim annee As String
                    Dim a As Int32
                    annee = Mid(s, 7, 4)
                    If IsNumeric(annee) Then
                        a = CInt(annee)
                        If a > 1900 And a < 2100 And CDate(d_annee).Year >= CInt(annee) Then nb_jours_age_patient = CInt((CDate(d_annee).Year - CInt(annee)) * 365.25)
                    End If
                End If
            Catch ex As Exception
            End Try

            nb_annee_age_patient = Int(nb_jours_age_patient / 365.25)
            nb_mois_age_patient = Int((nb_jours_age_patient * 12) / 365.25)

            If nb_jours_age_patient > 1000 And niv1 = 0 Then
                niv1 = 1
                If niv2 = 0 Then niv2 = 1
            ElseIf nb_jours_age_patient > 100 And niv1 = 0 Then
                niv1 = 2
                If niv2 = 0 Then niv2 = 2
            ElseIf niv1 = 0 Then
                niv1 = 3
                If niv2 = 0 Then niv2 = 1
            End If
        End If

        If nb_jours_age_patient < 0 Then Exit Function

        n = nb_annee_age_patient
        If n > 0 And niv1 <= 1 And niv2 > 0 Then
            age_calcul = age_calcul & VB6.Format(n, " #") & " an"
            If n > 1 Then age_calcul = age_calcul & "s"
            niv2 = niv2 - 1
        Else
            n = 0
        End If

        m = nb_jours_age_patient - (n * 365.25)
        m = Int(m / 30.4375)
        If m > 0 And niv1 <= 2 And niv2 > 0 Then
            age_calcul = age_calcul & VB6.Format(m, " #") & " mois"
            niv2 = niv2 - 1
        Else
            m = 0
        End If

        j = Int(nb_jours_age_patient - (m * 30.4375) - (n * 365.25))
        If j >= 0 And niv1 <= 3 And niv2 > 0 Then
            age_calcul = age_calcul & VB6.Format(j, " 0") & " jour"
            If j > 1 Then age_calcul = age_calcul & "s"
        End If

        Exit Function
	End Function


End Module
