' Holds the state and data shapes that the teleservice code shares. It has module-wide status and
' error variables that callers set and read, the two interface references, and request and result
' classes passed between calls. It also has a file logger and XmlSerializer-mapped classes whose
' setters store the value and then raise PropertyChanged. Everything in the module is public and
' shared process-wide, so a value written by one call stays visible to every later one until it is
' overwritten. The XML classes nest: ContexteLPS holds a LOGICIEL and Beneficiaire holds a
' NIRCertifie, and element order in serialized output follows each Order argument.
Imports System.DirectoryServices.Protocols
Imports System.Runtime.InteropServices
Imports System.Xml.Serialization

Public Module Structures_publiques_services

	''' <summary>
	''' An Enum field that was never assigned reads as its zero member, here ErreurDeCommunication,
	''' so an unset error cannot be told apart from a communication error by its value alone.
	''' </summary>
	Public erreurIMT As imtErreurType
	Public texteErreurIMT As String
	Public erreurAdr As adrErreurType
	Public texteErreurADR As String

	''' <summary>
	''' Unset, statutAdr and statutIMT_exec read NonLancé (both 0), while statutIMT_result reads
	''' EnErreur, because the zero member of that enum is its error value.
	''' </summary>
	Public statutAdr As statutAdrType
	Public statutIMT_result As statutIMTResult
	Public statutIMT_exec As statutIMTType

	'Référence aux librairies Teleservices et TLSi, chargées en mémoire dès le lancement
	Public teleservices_librairie As Teleservices_interface
	Public teleservices_lib_dmp As Teleservice_interface_acces_dmp
	'Même si Vitale ne fait pas partie des Services Publics, la librairie Teleservices_interface doit pouvoir y accéder

	Public Enum imtErreurType
		ErreurDeCommunication
		ValeurInconnueRetournée
	End Enum


	''' <summary>
	''' Both error enums use the same member names, so code must qualify them, as in
	''' adrErreurType.ErreurDeCommunication.
	''' </summary>
	Public Enum adrErreurType
		ErreurDeCommunication
		ValeurInconnueRetournée
	End Enum

	''' <summary>
	''' Values are explicit, so each state keeps its integer even if members are reordered; any code
	''' that stores or compares these as numbers depends on that.
	''' </summary>
	Public Enum statutAdrType
		NonLancé = 0
		EnCoursDExecution = 1
		EnErreur = 2
		EnOpposition = 3
		EnChoixUtilisateur = 4
		RefuséParUtilisateur = 5
		Succès = 6
	End Enum

	Public Enum statutIMTType
		NonLancé = 0
		EnErreur = 1
		EnCoursDExecution = 2
	End Enum

	Public Enum statutIMTResult
		EnErreur = 0
		MédecinTrouvé = 1
		MédecinNonTrouvé = 2
	End Enum

	''' <summary>
	''' All values are zero or negative, and Historiee is 0, so it is also what an unset variable of
	''' this type reads.
	''' </summary>
	Public Enum statutIdentite	'Mauvaises données retournées par les annuaires
		Historiee = 0
		Douteuse = -1
		Fictive = -2
		Homonyme = -3
	End Enum

	''' <summary>
	''' Appends one line to teleservices.log beside the executable, giving the date, the time and
	''' then the message, and echoes it to the debug output. The label lies on the normal path, so
	''' Debug.Print runs after a successful write as well as after any file error. An error jumps
	''' straight to the label, skipping the remaining writes, and never reaches the caller. File
	''' number 1 is hard-coded, so it must not be held open elsewhere during the call. The message
	''' is never assigned despite ByRef.
	''' </summary>
	Public Sub Log(ByRef msg As String)
		On Error GoTo echecLog
		Dim path As String

		path = My.Application.Info.DirectoryPath
		' Adds the separator only when it is missing, so both C:\App and C:\App\ give
		' C:\App\teleservices.log.
		If Right(path, 1) <> "\" Then path &= "\"
		path = path & "teleservices.log"
		' Append mode creates the file when it does not exist yet.
		FileOpen(1, path, OpenMode.Append)
		PrintLine(1, Today & " " & TimeOfDay & " : " & msg)
		FileClose(1)
echecLog:
		Debug.Print(Today & " " & TimeOfDay & " :  " & msg)
	End Sub

	''' <summary>
	''' Fields is Nothing until the array is dimensioned, and nothing here ties FieldsCount to the
	''' array length.
	''' </summary>
	Public Structure SSVBloc
		Public Type As Integer
		Public Fields() As String
		Public FieldsCount As Integer
	End Structure

	''' <summary>
	''' Parameterless callback type, used by appelTeleserviceStructure.callbackSpecifique.
	''' </summary>
	Public Delegate Sub BasicCallbackMethode()

	Public Class MTstructure
		Public code As String
		Public message As String
		Public temps As Date

		'Informations médecin
		Public nirBeneficiaire As String
		Public cleBeneficiaire As String
		Public dateBeneficiaire As String
		Public rangBeneficiaire As String
		''' <summary>
		''' One As clause covers all three names, so each is a String.
		''' </summary>
		Public idRPPS, idAdeli, idPsam As String
		Public Nom As String
		Public Prenom As String
		Public Telecom As String

		'Adresse d'exercice
		Public numAddresse As String
		Public typeVoie As String
		Public nomVoie As String
		Public codePostal As String
		Public commune As String
		Public pays As String
		Public complement As String
		Public repetition As String
	End Class

	Public Class DeclarationMT
		Public temps As Date
		Public numDeclaration As String
		Public grandRegime As String		'01 pour Général, 02 pour AMEXA
		Public codeOrganisme, nomOrganisme As String
		''' <summary>
		''' New instances start as CERFA; temps and dateNaissance hold Date.MinValue until set.
		''' </summary>
		Public typeDeclaration As DeclarationType = DeclarationType.CERFA
		Public nom, prenom As String
		Public NIR As String
		Public dateNaissance As Date
		Public Enum DeclarationType
			CERFA = 0
			TELESERVICE = 1
		End Enum
	End Class

	''' <summary>
	''' Request parameters for one service call. Strings default to an empty string rather than
	''' Nothing, so callers can concatenate them or test them with = "" without a null check.
	''' dateReference takes today's date when the object is created, not when the service runs.
	''' </summary>
	Public Class appelTeleserviceStructure
		Public nom_usuel As String = "", nom_patro As String = ""
		Public nirAssure As String = "", cle_nir_assure As String = ""
		Public dateNaissance As String = ""
		Public dateReference As Date = Today, regime As String = ""
		Public code_caisse As String = "", code_centre As String = ""
		Public rang As String = ""
		Public useVitale As Boolean = False, numserie_vitale As String = ""
		Public nir_beneficiaire As String = ""    'Si besoin de le rensigner en retour d'une requête vitale
		Public cle_nir_beneficiaire As String = ""
		Public date_certification As String = ""
		Public synchronizingObject As Form = Nothing   'No thing signifie que l'on est en appel ASYNCHRONE
		Public callbackSpecifique As BasicCallbackMethode = Nothing 'La méthode à appeler une fois l'opération terminée
		'S'il y a une callback, le service est forcément asynchrone
		Public synchrone As Boolean = False	'Appel synchrone du service: traitement dans la session lancée, donc il faut forcer l'appel ÀsynchronizingObject = Teleservices_interface
		Public forcerAppelDuService As Boolean = False	'Appel forcé du service. OK pour une lecture de CPS
	End Class

	''' <summary>
	''' Structure représentant un NIR Individu (INS)
	''' </summary>
	Public Class INS

		Public num_identifiant As String
		Public cle As String
		Public OID As String

		''' <summary>
		''' Two INS are equal when cle, num_identifiant and OID all match. Object.Equals counts two
		''' Nothing values as equal and compares strings by value. The members of obj are read by
		''' late binding, so obj must expose those three names. And evaluates all three comparisons.
		''' Example: two instances with the same cle and identifier, both with OID Nothing, are
		''' equal.
		''' </summary>
		Public Overrides Function Equals(obj As Object) As Boolean
			If obj Is Nothing Then Return False
			Return Object.Equals(cle, obj.cle) And Object.Equals(num_identifiant, obj.num_identifiant) And Object.Equals(OID, obj.OID)
		End Function

	End Class
	''' <summary>
	''' Liste des informations d'un individu
	''' </summary>
	Public Class INDIVIDU_INS

		Public code As String
		Public libelle As String
		''' <summary>
		''' ins_actif and ins_histo start as Nothing.
		''' </summary>
		Public ins_actif As INS
		''' <summary>
		''' Equals does not compare ins_histo, so two individuals differing only in history are
		''' equal.
		''' </summary>
		Public ins_histo As List(Of INS)

		Public nom_naissance As String
		Public prenom As String
		Public prenoms As String
		Public sexe As String
		Public DateNaissance As String
		Public LieuNaissance As String
		Public NirIndividu As String

		''' <summary>
		''' Compares nom_naissance, prenoms, LieuNaissance, sexe and NirIndividu with VB string
		''' equality, then defers to Object.Equals on ins_actif. That call gives True when both are
		''' Nothing and False when only one is, and otherwise calls INS.Equals. prenom, code,
		''' libelle and DateNaissance are ignored. Example: two records with the same five fields
		''' and no active INS are equal, but giving only one an ins_actif makes them differ.
		''' </summary>
		Public Overrides Function Equals(indiv As Object) As Boolean
			If indiv Is Nothing Then Return False
			' indiv is late-bound, so it must have each of these members, and And keeps evaluating
			' the remaining comparisons after one fails.
			If nom_naissance = indiv.nom_naissance And
				prenoms = indiv.prenoms And
				LieuNaissance = indiv.LieuNaissance And
				sexe = indiv.sexe And
				NirIndividu = indiv.NirIndividu Then
				Return Object.Equals(ins_actif, indiv.ins_actif)
			Else
				Return False
			End If
		End Function

	End Class
End Module

''' <summary>
''' Définis le header de sécurité ws-security
''' </summary>
''' <remarks></remarks>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")> _
Public Class SecurityHeaderType
	Inherits Object
	Implements System.ComponentModel.INotifyPropertyChanged

	''' <summary>
	''' XmlAnyElement places here every child element inside the header, since no other member maps
	''' children.
	''' </summary>
	Private anyField() As System.Xml.XmlElement

	''' <summary>
	''' Receives every attribute of the header element, since no attribute is otherwise mapped.
	''' </summary>
	Private anyAttrField() As System.Xml.XmlAttribute

	'''<remarks/>
	<System.Xml.Serialization.XmlAnyElementAttribute(Order:=0)> _
	Public Property [Any]() As System.Xml.XmlElement()
		Get
			Return Me.anyField
		End Get
		Set(ByVal value As System.Xml.XmlElement())
			Me.anyField = value
			Me.RaisePropertyChanged("Any")
		End Set
	End Property

	'''<remarks/>
	<System.Xml.Serialization.XmlAnyAttributeAttribute()> _
	Public Property AnyAttr() As System.Xml.XmlAttribute()
		Get
			Return Me.anyAttrField
		End Get
		Set(ByVal value As System.Xml.XmlAttribute())
			Me.anyAttrField = value
			Me.RaisePropertyChanged("AnyAttr")
		End Set
	End Property

	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

	''' <summary>
	''' RaiseEvent does nothing when no handler is attached, so setters behave the same without
	''' listeners.
	''' </summary>
	Protected Sub RaisePropertyChanged(ByVal propertyName As String)
		RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
	End Sub
End Class

''' <summary>
''' Id, Temps, Emetteur and LPS serialize as child elements in that Order, while Nature and Version
''' become attributes of the same element.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
System.SerializableAttribute(), _
System.Diagnostics.DebuggerStepThroughAttribute(), _
System.ComponentModel.DesignerCategoryAttribute("code"), _
System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:lps:ctxlps")> _
Public Class ContexteLPS
	Inherits Object
	Implements System.ComponentModel.INotifyPropertyChanged

	Private idField As String

	Private tempsField As Date

	Private emetteurField As String

	Private lPSField As LOGICIEL

	Private natureField As String

	Private versionField As String

	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
	Public Property Id() As String
		Get
			Return Me.idField
		End Get
		Set(ByVal value As String)
			Me.idField = value
			Me.RaisePropertyChanged("Id")
		End Set
	End Property

	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
	Public Property Temps() As Date
		Get
			Return Me.tempsField
		End Get
		Set(ByVal value As Date)
			' Temps has no DataType, so the serializer writes both its date and time parts.
			Me.tempsField = value
			Me.RaisePropertyChanged("Temps")
		End Set
	End Property

	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
	Public Property Emetteur() As String
		Get
			Return Me.emetteurField
		End Get
		Set(ByVal value As String)
			Me.emetteurField = value
			Me.RaisePropertyChanged("Emetteur")
		End Set
	End Property

	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute(Order:=3)> _
	Public Property LPS() As LOGICIEL
		Get
			Return Me.lPSField
		End Get
		Set(ByVal value As LOGICIEL)
			Me.lPSField = value
			Me.RaisePropertyChanged("LPS")
		End Set
	End Property

	'''<remarks/>
	<System.Xml.Serialization.XmlAttributeAttribute()> _
	Public Property Nature() As String
		Get
			Return Me.natureField
		End Get
		Set(ByVal value As String)
			Me.natureField = value
			Me.RaisePropertyChanged("Nature")
		End Set
	End Property

	'''<remarks/>
	<System.Xml.Serialization.XmlAttributeAttribute()> _
	Public Property Version() As String
		Get
			Return Me.versionField
		End Get
		Set(ByVal value As String)
			Me.versionField = value
			Me.RaisePropertyChanged("Version")
		End Set
	End Property

	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

	Protected Sub RaisePropertyChanged(ByVal propertyName As String)
		RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
	End Sub
End Class

''' <summary>
''' Serializes Num, Cle and DateCertification as child elements in that order.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam"), _
	System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
	System.SerializableAttribute(), _
	System.Diagnostics.DebuggerStepThroughAttribute(), _
	System.ComponentModel.DesignerCategoryAttribute("code")>
Public Class NIRCertifie
	Inherits Object
	Implements System.ComponentModel.INotifyPropertyChanged

	Private numField As String

	Private cleField As String

	''' <summary>
	''' DataType date makes the serializer write only the date part of this value.
	''' </summary>
	Private dateCertificationField As Date

	''' <summary>
	''' By XmlSerializer convention, DateCertification is written only when this flag is True, and
	''' reading sets the flag when the element was present. Neither setter changes the other, so the
	''' flag must be set alongside the date.
	''' </summary>
	Private dateCertificationFieldSpecified As Boolean

	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
	Public Property Num() As String
		Get
			Return Me.numField
		End Get
		Set
			Me.numField = value
			Me.RaisePropertyChanged("Num")
		End Set
	End Property

	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
	Public Property Cle() As String
		Get
			Return Me.cleField
		End Get
		Set
			Me.cleField = value
			Me.RaisePropertyChanged("Cle")
		End Set
	End Property

	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute(Order:=2, DataType:="date")> _
	Public Property DateCertification() As Date
		Get
			Return Me.dateCertificationField
		End Get
		Set
			Me.dateCertificationField = value
			Me.RaisePropertyChanged("DateCertification")
		End Set
	End Property

	'''<remarks/>
	<System.Xml.Serialization.XmlIgnoreAttribute()> _
	Public Property DateCertificationSpecified() As Boolean
		Get
			Return Me.dateCertificationFieldSpecified
		End Get
		Set
			Me.dateCertificationFieldSpecified = value
			Me.RaisePropertyChanged("DateCertificationSpecified")
		End Set
	End Property

	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

	Protected Sub RaisePropertyChanged(ByVal propertyName As String)
		RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
	End Sub
End Class

''' <summary>
''' Nir nests a NIRCertifie element, followed by DateNai, Rang and Porteur in that order.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam"), _
	System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
	System.SerializableAttribute(), _
	System.Diagnostics.DebuggerStepThroughAttribute(), _
	System.ComponentModel.DesignerCategoryAttribute("code")>
Public Class Beneficiaire
	Inherits Object
	Implements System.ComponentModel.INotifyPropertyChanged

	Private nirField As NIRCertifie

	Private dateNaiField As String

	Private rangField As String

	Private porteurField As String

	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
	Public Property Nir() As NIRCertifie
		Get
			Return Me.nirField
		End Get
		Set
			Me.nirField = value
			Me.RaisePropertyChanged("Nir")
		End Set
	End Property

	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
	Public Property DateNai() As String
		Get
			Return Me.dateNaiField
		End Get
		Set
			Me.dateNaiField = value
			Me.RaisePropertyChanged("DateNai")
		End Set
	End Property

	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)> _
	Public Property Rang() As String
		Get
			Return Me.rangField
		End Get
		Set
			Me.rangField = value
			Me.RaisePropertyChanged("Rang")
		End Set
	End Property

	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute(Order:=3)> _
	Public Property Porteur() As String
		Get
			Return Me.porteurField
		End Get
		Set
			Me.porteurField = value
			Me.RaisePropertyChanged("Porteur")
		End Set
	End Property

	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

	Protected Sub RaisePropertyChanged(ByVal propertyName As String)
		RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
	End Sub
End Class

''' <summary>
''' Serialized as the LPS child of ContexteLPS, with IDAM, Version, Instance and Nom as ordered
''' child elements.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0"), _
System.SerializableAttribute(), _
System.Diagnostics.DebuggerStepThroughAttribute(), _
System.ComponentModel.DesignerCategoryAttribute("code"), _
System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:lps:ctxlps")> _
Public Class LOGICIEL
	Inherits Object
	Implements System.ComponentModel.INotifyPropertyChanged

	Private iDAMField As IdentiteStringRef

	Private versionField As String

	Private instanceField As String

	Private nomField As String

	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
	Public Property IDAM() As IdentiteStringRef
		Get
			Return Me.iDAMField
		End Get
		Set(ByVal value As IdentiteStringRef)
			Me.iDAMField = value
			Me.RaisePropertyChanged("IDAM")
		End Set
	End Property

	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
	Public Property Version() As String
		Get
			Return Me.versionField
		End Get
		Set(ByVal value As String)
			Me.versionField = value
			Me.RaisePropertyChanged("Version")
		End Set
	End Property

	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
	Public Property Instance() As String
		Get
			Return Me.instanceField
		End Get
		Set(ByVal value As String)
			Me.instanceField = value
			Me.RaisePropertyChanged("Instance")
		End Set
	End Property

	'''<remarks/>
	<System.Xml.Serialization.XmlElementAttribute(Order:=3)> _
	Public Property Nom() As String
		Get
			Return Me.nomField
		End Get
		Set(ByVal value As String)
			Me.nomField = value
			Me.RaisePropertyChanged("Nom")
		End Set
	End Property

	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

	Protected Sub RaisePropertyChanged(ByVal propertyName As String)
		RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
	End Sub
End Class

''' <summary>
''' Value becomes the text content of the element itself rather than a child element, and any
''' attributes found on it go to AnyAttr.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
System.SerializableAttribute(), _
System.Diagnostics.DebuggerStepThroughAttribute(), _
System.ComponentModel.DesignerCategoryAttribute("code"), _
System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2005/08/addressing")> _
Public Class AttributedURIType
	Inherits Object
	Implements System.ComponentModel.INotifyPropertyChanged

	Private anyAttrField() As System.Xml.XmlAttribute

	Private valueField As String

	'''<remarks/>
	<System.Xml.Serialization.XmlAnyAttributeAttribute()>
	Public Property AnyAttr() As System.Xml.XmlAttribute()
		Get
			Return Me.anyAttrField
		End Get
		Set(ByVal value As System.Xml.XmlAttribute())
			Me.anyAttrField = value
			Me.RaisePropertyChanged("AnyAttr")
		End Set
	End Property

	'''<remarks/>
	<System.Xml.Serialization.XmlTextAttribute(DataType:="anyURI")> _
	Public Property Value() As String
		Get
			Return Me.valueField
		End Get
		Set(ByVal value As String)
			Me.valueField = value
			Me.RaisePropertyChanged("Value")
		End Set
	End Property

	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

	Protected Sub RaisePropertyChanged(ByVal propertyName As String)
		RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
	End Sub
End Class
