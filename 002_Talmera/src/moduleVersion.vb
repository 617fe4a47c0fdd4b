''' <summary>
''' Works out the installed teltarex.exe version and turns version numbers into parts.
''' getVersion_Teltarex finds the executable's folder from the Path value under the App Paths key,
''' or uses cheminTeltarex when FlgDev is set. It reads the file version through FileVersionInfo and
''' formats it as a four-part dotted string with HIWORD and LOWORD. It then cuts that string apart
''' and joins the digits into version_soft, sous_version_soft, version_soft_complet and
''' version_Teltarex_exe. extract_partie_version splits such a joined number back up by digit
''' position, and the remaining members are small hex, byte and native-API helpers.
''' </summary>
Module moduleVersion

	''' <summary>
	''' Field order and 32-bit widths follow the Win32 VS_FIXEDFILEINFO layout, so the order must
	''' stay as is for the structure to match native memory; this module writes only the two
	''' file-version fields.
	''' </summary>
	Public Structure VS_FIXEDFILEINFO
		Dim dwSignature As Integer
		Dim dwStrucVersion As Integer
		Dim dwFileVersionMS As Integer
		Dim dwFileVersionLS As Integer
		Dim dwProductVersionMS As Integer
		Dim dwProductVersionLS As Integer
		Dim dwFileFlagsMask As Integer
		Dim dwFileFlags As Integer
		Dim dwFileOS As Integer
		Dim dwFileType As Integer
		Dim dwFileSubtype As Integer
		Dim dwFileDateMS As Integer
		Dim dwFileDateLS As Integer
	End Structure

	''' <summary>
	''' Values match the Win32 dwFileType codes for applications, DLLs, drivers and virtual devices.
	''' </summary>
	Public Const VFT_APP As Integer = 1
	Public Const VFT_DLL As Integer = 2
	Public Const VFT_DRV As Integer = 3
	Public Const VFT_VXD As Integer = 5

	''' <summary>
	''' The A aliases bind the ANSI entry points, so String arguments are marshalled as ANSI text.
	''' </summary>
	Declare Function GetFileVersionInfo Lib "version.dll"  Alias "GetFileVersionInfoA" (ByVal lptstrFilename As String, ByVal dwHandle As Integer, ByVal dwLen As Integer, ByRef lpData As String) As Integer
	Declare Function GetFileVersionInfoSize Lib "version.dll"  Alias "GetFileVersionInfoSizeA" (ByVal lptstrFilename As String, ByRef lpdwHandle As Integer) As Integer
	Declare Function VerQueryValue Lib "version.dll"  Alias "VerQueryValueA" (ByRef pBlock As String, ByVal lpSubBlock As String, ByRef lplpBuffer As Integer, ByRef puLen As Integer) As Integer
	Declare Function lstrcpy Lib "kernel32.dll"  Alias "lstrcpyA" (ByVal lpString1 As String, ByVal lpString2 As String) As Integer
	Declare Sub CopyMemory Lib "kernel32.dll"  Alias "RtlMoveMemory" (ByRef Destination As String, ByRef Source As String, ByVal Length As Integer)

	Public Function HIWORD(ByVal dwValue As Integer) As Integer
		Dim strValue As String
		Dim strRes As String

		' Zero padding plus Right(…, 8) gives exactly eight hex digits for any Integer, negative
		' ones included, so the left four are the upper 16 bits; for example 3 gives "00000003"
		' and HIWORD 0.
		strValue = "00000000" & Hex(dwValue)
		strRes = Right(strValue, 8)
		HIWORD = CInt("&H" & Left(strRes, 4))
	End Function

	Public Function LOWORD(ByVal dwValue As Integer) As Integer
		Dim strValue As String
		Dim strRes As String

		' Same eight-digit padding as HIWORD, but the right four digits are the low 16 bits; 3
		' gives "0003" and LOWORD 3.
		strValue = "00000000" & Hex(dwValue)
		strRes = Right(strValue, 8)
		LOWORD = CInt("&H" & Right(strRes, 4))
	End Function

	Public Sub SwapByte(ByRef byte1 As Byte, ByRef byte2 As Byte)
		' Three XOR steps exchange the two bytes without a temporary variable.
		byte1 = byte1 Xor byte2
		byte2 = byte1 Xor byte2
		byte1 = byte1 Xor byte2
	End Sub

	Public Function FixedHex(ByVal hexval As Integer, ByVal nDigits As Integer) As String
		Dim strValue As String

		' Padding gives short values leading zeros, then only the rightmost nDigits are kept:
		' FixedHex(255, 4) gives "00FF", while FixedHex(&H12345, 4) gives "2345" and drops the
		' higher digit.
		strValue = "00000000" & Hex(hexval)
		FixedHex = Right(strValue, nDigits)
	End Function

	Public Sub getVersion_Teltarex()

		Dim udtFile As VS_FIXEDFILEINFO
		Dim asRegHelp(3) As Byte
		Dim sVersion As String
		Dim sPath_Teltarex As String
		Dim sFichier_Teltarex As String

		Dim sVersion_Teltarex As String
		Dim iPos As Integer
		Dim iRetVal As Integer
		Dim sParam As String
		Dim sHelp As String

		Dim sVersion_soft As String
		Dim lDeb_sous_version As Integer
		Dim sPartie1 As String
		Dim sPartie2_soft As String
		Dim iFichierHelpFerme As Short

		Dim oFileVersionInfo As FileVersionInfo

		''''''''''''''''''''''''''''''''''''''
		Const SECTION As String = "Software\Microsoft\Windows\CurrentVersion\App Paths\teltarex.exe"
		Const CLEF As String = "Path"
		sPath_Teltarex = CStr(getstring(HKEY_LOCAL_MACHINE, SECTION, CLEF))
		If FlgDev Then
			sPath_Teltarex = cheminTeltarex
		End If
		sFichier_Teltarex = sPath_Teltarex & "\teltarex.exe"
		''''''''''''''''''''''''''''''''''''''

		oFileVersionInfo = FileVersionInfo.GetVersionInfo(sFichier_Teltarex)

		udtFile.dwFileVersionMS = oFileVersionInfo.FileMajorPart
		udtFile.dwFileVersionLS = oFileVersionInfo.FileMinorPart

		sVersion = Trim(Str(HIWORD(udtFile.dwFileVersionMS))) & "." & _
			   Trim(Str(LOWORD(udtFile.dwFileVersionMS))) & "." & _
			   Trim(Str(HIWORD(udtFile.dwFileVersionLS))) & "." & _
			   Trim(Str(LOWORD(udtFile.dwFileVersionLS)))


		' VERSION COMPLETE
		' PARTIE 1
		sPartie1 = Left(sVersion, InStr(sVersion, ".", CompareMethod.Text) - 1)

		version_soft = CShort(sPartie1)

		' PARTIE 2 : 0 pour l'instant
		lDeb_sous_version = InStr(sVersion, ".", CompareMethod.Text) + 1
		sPartie2_soft = CStr(0)


		' PARTIE 3 partie 2 et 3 de la version de la version
		' on compte le nbr de "." apres la version de base
		Dim lFin_ssversion As Integer
		Dim sPartie2_soft_fichier As String
		Dim lDeb_ssversion As Integer
		Dim sPartie3_soft_fichier As String
		Dim sPartie4_soft_fichier As String
		sPartie2_soft_fichier = Mid(sVersion, lDeb_sous_version, InStr(lDeb_sous_version, sVersion, ".", CompareMethod.Text) - lDeb_sous_version)
		lDeb_ssversion = InStr(lDeb_sous_version, sVersion, ".", CompareMethod.Text) + 1
		sPartie3_soft_fichier = Mid(sVersion, lDeb_ssversion, InStr(lDeb_ssversion, sVersion, ".", CompareMethod.Text) - lDeb_ssversion)
		lFin_ssversion = InStr(lDeb_ssversion, sVersion, ".", CompareMethod.Text) + 1
		sPartie4_soft_fichier = Mid(sVersion, lFin_ssversion)

		' The three later parts are joined without separators, here "3012".
		sVersion_soft = sPartie2_soft_fichier & sPartie3_soft_fichier & sPartie4_soft_fichier

		' CShort raises OverflowException when the joined digits exceed 32767, and CInt does so
		' past the Integer range.
		sous_version_soft = CShort(sVersion_soft)
		' Prefixing sPartie1, here "0", leaves 3012 for both of these values in the example.
		version_soft_complet = CInt(sPartie1 & sPartie2_soft_fichier & sPartie3_soft_fichier & sPartie4_soft_fichier)
		version_Teltarex_exe = CInt(sPartie1 & sPartie2_soft_fichier & sPartie3_soft_fichier & sPartie4_soft_fichier)


	End Sub

	Public Sub getVersion_Teltarex_complet()

		Dim udtFile As VS_FIXEDFILEINFO

		Dim asRegHelp(3) As Byte
		Dim sVersion As String
		Dim sPath_Teltarex As String
		Dim sFichier_Teltarex As String

		Dim sVersion_Teltarex As String
		Dim iPos As Integer
		Dim iRetVal As Integer
		Dim sParam As String
		Dim sHelp As String

		Dim sVersion_soft As String
		Dim lDeb_sous_version As Integer
		Dim sPartie1 As String
		Dim sPartie2_soft As String
		Dim iFichierHelpFerme As Short

		''''''''''''''''''''''''''''''''''''''
		Const SECTION As String = "Software\Microsoft\Windows\CurrentVersion\App Paths\teltarex.exe"
		Const CLEF As String = "Path"
		sPath_Teltarex = CStr(getstring(HKEY_LOCAL_MACHINE, SECTION, CLEF))
		sFichier_Teltarex = sPath_Teltarex & "\teltarex.exe"
		''''''''''''''''''''''''''''''''''''''

		Dim oFileVersionInfo As FileVersionInfo
		' Same registry lookup as getVersion_Teltarex, but with no FlgDev override and the path
		' trimmed before the file is opened.
		oFileVersionInfo = FileVersionInfo.GetVersionInfo(Trim(sFichier_Teltarex))

		udtFile.dwFileVersionMS = oFileVersionInfo.FileMajorPart
		udtFile.dwFileVersionLS = oFileVersionInfo.FileMinorPart

		' Builds the dotted string exactly as getVersion_Teltarex does.
		sVersion = Trim(Str(HIWORD(udtFile.dwFileVersionMS))) & "." & _
			   Trim(Str(LOWORD(udtFile.dwFileVersionMS))) & "." & _
			   Trim(Str(HIWORD(udtFile.dwFileVersionLS))) & "." & _
			   Trim(Str(LOWORD(udtFile.dwFileVersionLS)))


		' VERSION COMPLETE

	End Sub
	''' <summary>
	''' Splits a joined version number by digit count: part 1 is the leading one or two digits, part
	''' 2 the next one or two, and part 3 the last two.
	''' </summary>
	Public Function extract_partie_version(ByRef iPartNumber As Short, ByRef lVersionTeltarex As Integer) As Short
		' met en forme la version pour mettre dans un string en supprimant le superflu

		Dim sVersion As String
		sVersion = ""

		Select Case iPartNumber

			Case 1
				sVersion = CStr(lVersionTeltarex)
				' Six or more digits give a two-digit leading part: 51203 gives "5", and 120304
				' gives "12".
				If lVersionTeltarex < 100000 Then
					sVersion = Left(sVersion, 1)

				Else
					sVersion = Left(sVersion, 2)
				End If


			Case 2
				sVersion = CStr(lVersionTeltarex)
				' Four digits take only the second character, so 3012 gives "0"; five digits take
				' characters 2–3, so 51203 gives "12"; six or more take characters 3–4, so 120304
				' gives "03".
				If lVersionTeltarex < 10000 Then
					sVersion = Mid(sVersion, 2, 1)
				ElseIf lVersionTeltarex < 100000 Then
					sVersion = Mid(sVersion, 2, 2)
				Else
					sVersion = Mid(sVersion, 3, 2)
				End If

			Case 3
				sVersion = CStr(lVersionTeltarex)
				' Always the last two digits, so 3012 gives "12".
				sVersion = Right(sVersion, 2)

		End Select

		' Val drops leading zeros, so "03" becomes 3 before the Short conversion.
		extract_partie_version = CShort(Val(sVersion))

	End Function

End Module
