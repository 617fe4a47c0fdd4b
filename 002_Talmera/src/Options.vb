Option Strict Off
Option Explicit On
''' <summary>
''' Holds the sans_prescription option, read from Talmera.ini under chemin when constructed and
''' written back only by Sauvegarde.
''' </summary>
Friend Class Options
	'*****************************************************************************************
	' Options du  logiciel
	'
	' classe    : OPTIONS.CLS - Version 0.00
	'******************************************************************************************
	
	'  Déclaration des variables membres des Propriétés
	Private Const nom_fichier_ini As String = "Talmera.ini"
	Private Const nom_section As String = "Options"
	'FIN Déclaration des variables membres des Propriétés
	
	' Propriétés
	Private sans_prescription As Boolean
	
	' Initialisations
	Private Sub Class_Initialize_Renamed()
		sans_prescription = CBool(GetIni(nom_section, "sans_prescription", chemin & "\Talmera.ini"))
	End Sub
	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub
	
	'*******************************************************************************************
	'---------------------------------------------------------------------------------
	' Propriétés de la classe
	'----------------------------------------------------------------------------------
	'******************************************************************************************
	
	Public Function GetSansPrescription() As Boolean
		GetSansPrescription = sans_prescription
	End Function
	
	''' <summary>
	''' Changes only the value in memory; the INI file is unchanged until Sauvegarde runs.
	''' </summary>
	Public Sub SetSansPrescription(ByRef Value As Boolean)
		sans_prescription = Value
	End Sub
	
	'******************************************************************************************
	'-----------------------------------------------------------------------------------------
	' Méthodes de la classe
	'------------------------------------------------------------------------------------
	'******************************************************************************************
	' Sauvegarde des préférences
	Public Sub Sauvegarde()
		' CShort turns True into -1 and False into 0, and CBool reads those strings back to the
		' same Boolean.
		AddToINI(nom_section, "sans_prescription", CStr(CShort(sans_prescription)), chemin & "\Talmera.ini")
	End Sub
End Class
