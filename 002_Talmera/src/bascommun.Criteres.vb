' Declares two value-type structures of min/max bound pairs: one for dates, modification dates,
' ages and child counts, and one that adds an enabled flag to date and age bounds.
Option Strict Off
Option Explicit On

Partial Module bascommun

#Region "Structures"

    Structure type_patient_critere
        Dim date_min As Date
        Dim date_max As Date

        Dim date_modif_min As Date
        Dim date_modif_max As Date

        Dim age_min As Integer
        Dim age_max As Integer
        Dim nb_enfant_min As Short
        Dim nb_enfant_max As Short
    End Structure

    Structure type_var_critere
        Dim enabled As Boolean
        Dim date_min As Date
        Dim date_max As Date
        Dim age_min As Integer
        Dim age_max As Integer
    End Structure

#End Region

End Module
