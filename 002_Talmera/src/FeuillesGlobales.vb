''' <summary>
''' Les instances globales que les feuilles partagent.
''' </summary>
Friend Module FeuillesGlobales
	''' <summary>Le choix du médecin, ouvert par MDIPrincipal et caché par frmChoixUtil.</summary>
	Public nomMedFrm As frmNomMed

	Private options_logiciel As Options

	''' <summary>
	''' Les options du logiciel, lues dans Talmera.ini à la première utilisation, quand chemin est
	''' connu.
	''' </summary>
	Public ReadOnly Property ObjOptions() As Options
		Get
			If options_logiciel Is Nothing Then options_logiciel = New Options
			Return options_logiciel
		End Get
	End Property
End Module
