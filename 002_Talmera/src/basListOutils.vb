' Builds a Jet SQL select on a table that keeps only rows whose num exceeds 1, adding an optional
' prefix filter and sort; errors are passed to Traite_Erreur.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Module basListOutils
	
    Public Function Transform_SQL(ByVal sNomTable As String, ByVal sCritere As String, ByVal sFieldOrder As String, ByVal sFieldCritere As String) As String
        Dim st As String

        On Error GoTo Trt_Err

        st = "select * from " & sNomTable & " where num > 1"

        If sCritere <> "" And sFieldCritere <> "" Then
            ' The filter applies only when both criterion and field are given; doubled quotes keep
            ' the literal intact and the trailing * makes a prefix match, so O'B gives like
            ' 'O''B*'.
            st = st & " and [" & sFieldCritere & "] like '" & Replace(sCritere, "'", "''") & "*'"
        End If

        If sFieldOrder <> "" Then
            st = st & " order by " & sFieldOrder
        End If

        st = st & " ;"

        Transform_SQL = st

        Exit Function

Trt_Err: 
        Traite_Erreur("Transform_SQL")

    End Function
	
End Module
