' Finds which card readers match the names passed as resCPS and resVitale. It first walks the
' GALSS channel configuration in galss.ini, then checks the NFC reader list. The matching channel
' numbers and identifiers are left in the module-level variables for callers to read after
' getCanal returns. Nothing clears those variables, so a lookup that matches nothing keeps the
' values from an earlier call.
Imports System.Net.Mail
Imports System.IO
Imports System.ServiceModel

Module InfosLecteurGalss
    ''' <summary>
    ''' Filled from the matching channel's Caracteristiques value (PCSC channels) or its index key
    ''' (other channels).
    ''' </summary>
    Public identifiantActuelVitale As String
    Public identifiantActuelCPS As String
    ''' <summary>
    ''' Channel numbers from galss.ini start at 1. A later NFC match overwrites them with the
    ''' reader's position among the NFC matches.
    ''' </summary>
    Public canal_cps_id As Integer
    Public canal_vitale_id As Integer

    

    Function getCanal(ByVal fisiSvIni As String, ByVal showError As Boolean, ByVal resCPS As String, ByVal resVitale As String) As Boolean
        Dim i As Integer

        ' The 256-character buffer is reused for every read. GetPrivateProfileString returns the
        ' number of characters it copied into i, and Left keeps only those, so leftover text from
        ' a longer earlier read is dropped.
        Dim chaine As String = New [String](" "c, 256)

        Dim isCPSPresent As Boolean = False
        Dim isVitalePresent As Boolean = False

        Dim readerCPSOK As Boolean = False
        Dim readerVitaleOK As Boolean = False

        If File.Exists("galss.ini") Then

            Dim nbCanaux As Integer = GetPrivateProfileint("CONFIG", "NbCanaux", 0, "galss.ini")

            If nbCanaux = 0 Then
                If showError Then
                    MessageBox.Show("erreur dans le fichier Galls.ini")
                End If
                Return False
            End If
            ' isCPSPresent is never reset between channels. Once one channel uses a PCSC library,
            ' every later channel is matched on its Caracteristiques rather than its LAD names.
            For canaux As Integer = 1 To nbCanaux
                'récupération du protocole
                Dim Canal As String = "CANAL" & canaux
                Dim protocol As Integer = GetPrivateProfileint(Canal, "Protocole", 0, "galss.ini")
                i = GetPrivateProfileString("PROTOCOLE" & protocol, "NomLib", "", chaine, 255, "galss.ini")
                Dim nomPilote As String = Left(chaine, i)
                If Left(nomPilote, 4) = "PCSC" Then
                    isCPSPresent = True
                    isVitalePresent = True
                End If

                If isCPSPresent Then
                    i = GetPrivateProfileString(Canal, "Caracteristiques", "", chaine, 255, "galss.ini")
                    Dim res As String = Left(chaine, i)

                    ' A resCPS match sets readerVitaleOK and a resVitale match sets readerCPSOK.
                    ' The final check treats the two flags symmetrically, so this crossing does
                    ' not change the result.
                    If res = resCPS Then
                        readerVitaleOK = True
                        canal_cps_id = canaux
                        identifiantActuelCPS = res
                    ElseIf res = resVitale Then
                        readerCPSOK = True
                        canal_vitale_id = canaux
                        identifiantActuelVitale = res
                    End If
                End If
                Dim nbPAD As Integer = GetPrivateProfileint(Canal, "NbPAD", 0, "galss.ini")

                ' Every channel, PCSC or not, needs at least one PAD, and every PAD at least one
                ' LAD. Otherwise the lookup returns False, even if a reader was already matched.
                If nbPAD = 0 Then
                    If showError Then
                        MessageBox.Show("erreur dans le fichier Galls.ini")
                    End If
                    Return False
                End If
                For pad As Integer = 1 To nbPAD
                    Dim padSection As String = Canal & ".PAD" & pad
                    Dim nbLAD As Integer = GetPrivateProfileint(padSection, "NbLAD", 0, "galss.ini")
                    If nbLAD = 0 Then
                        If showError Then
                            MessageBox.Show("erreur dans le fichier Galls.ini")
                        End If
                        Return False
                    End If
                    If Not isCPSPresent Then
                        For lad As Integer = 1 To nbLAD
                            Dim ladSection As String = padSection & ".LAD" & lad
                            i = GetPrivateProfileString(ladSection, "NomLAD", "", chaine, 255, "galss.ini")
                            Dim nomLAD As String = Left(chaine, i)
                            If nomLAD = resCPS Then
                                readerVitaleOK = True
                                canal_cps_id = canaux
                                ' The stored identifier is the channel's index key, not the LAD
                                ' name that matched.
                                i = GetPrivateProfileString(Canal, "index", "", chaine, 255, "galss.ini")
                                identifiantActuelCPS = Left(chaine, i)
                            ElseIf nomLAD = resVitale Then
                                readerCPSOK = True
                                canal_vitale_id = canaux
                                i = GetPrivateProfileString(Canal, "index", "", chaine, 255, "galss.ini")
                                identifiantActuelVitale = Left(chaine, i)
                            End If
                        Next lad
                    End If
                Next pad
            Next canaux
        End If

        'Mode NFC PCSC
        Try
            ' tmp counts only matching readers. For example, the list [A, resVitale, resCPS] gives
            ' canal_vitale_id = 1 and canal_cps_id = 2.
            Dim tmp As Integer = 1
            ' Any exception while creating or listing readers is swallowed, which keeps the
            ' results found in galss.ini.
            Dim readers As New TLSi_AssertionLibrary2.NFCReader(Nothing)
            Dim lst_readers = readers.GetReadersList
            For Each s As String In lst_readers

                If (s = resCPS) Then
                    readerVitaleOK = True
                    isVitalePresent = True
                    canal_cps_id = tmp
                    tmp = tmp + 1
                ElseIf (s = resVitale) Then
                    readerCPSOK = True
                    isVitalePresent = True
                    canal_vitale_id = tmp
                    tmp = tmp + 1
                End If
            Next
        Catch ex As Exception
        End Try


        ' Fails only when exactly one of the two readers was found and no PCSC channel was seen.
        ' Finding neither reader, finding both, or a missing galss.ini all return True.
        If (readerCPSOK = True And readerVitaleOK = False) Or (readerCPSOK = False And readerVitaleOK = True) Then
            If Not isCPSPresent Then
                If showError Then

                    MessageBox.Show("cAs non géré dans le fichier Galls.ini")
                End If
                Return False
            End If
           

        End If

        Return True
    End Function
End Module
