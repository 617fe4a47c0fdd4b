' Sorts a ListView by one column so that numbers and dates order correctly although the comparer
' compares text. SortListView rewrites the column's cells into fixed-width sortable strings,
' stashing each original text at the front of the cell's Tag behind a Chr(0), sorts with a
' ListViewItemComparer, then splits the Tags to put the texts back. InvNumber supports the rewrite
' of negative numbers. Option Compare Text makes this file's InStr and string Select Case ignore
' case.
Option Compare Text

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module modSortListView

Enum ListDataType
    ldtString
    ldtNumber
    ldtDateTime
End Enum

Public m_blnDirection(6) As Boolean

''' <summary>
''' Index is 1-based: 1 is the item's own text, any other value the subitem at Index - 1. On Error
''' Resume Next skips every failing step, such as a cell that will not convert.
''' </summary>
Public Sub SortListView(ByRef ListView As ListView, _
                        ByVal Index As Short, _
                        ByVal DataType As ListDataType, _
                        ByVal Ascending As Boolean)

  'Transforme le contenu d'un listview de colonne "Index" en données
  '"DataType" (String, Number, Date) afin que le trie par colonne soit identique
  '
  '"Index"      : Index de la colonne à modifier
  '"DataType"   : Type des données de la colonne ( ListDataType )
  '"ListView"   : Listview à modifier
  '"Ascending"  : True si trie ascendant sinon descendant

  On Error Resume Next
    
  Dim strFormat     As String
  Dim intCpt        As Integer
  
  Dim lngPos        As Short
  
  Dim strTempDate   As Date
  Dim blnString     As Boolean
  Dim lngIndex      As Integer
  
  Dim lngCursorOld  As Cursor
  
  lngCursorOld = ListView.Cursor
  ListView.Cursor = Cursors.WaitCursor
  
  ' Freezes redrawing of the list through its handle until LockWindowUpdate(0) after the sort.
  LockWindowUpdate(ListView.Handle.ToInt32)

  'Choisir un format de données

  
  Select Case DataType

  Case ListDataType.ldtString    'Alphabétique
    ' Text columns are not rewritten, so nothing is restored after the sort.
    blnString = False
    
  Case ListDataType.ldtNumber    'Numérique
    ' Zero padding to twenty integer and ten decimal digits makes 7 and 12 equal-length strings,
    ' so text order matches numeric order.
    strFormat = New String("0", 20) & "." & New String("0", 10)

    With ListView.Items
      If Index = 1 Then     'Modifier la col d'index 0
        For intCpt = 0 To (.Count - 1)
          With CType(.Item(intCpt), ListViewItem)

            .Tag = .Text & Chr(0) & .Tag
            
            If IsNumeric(.Text) Then
              If CDbl(.Text) >= 0 Then
                .Text = VB6.Format(CDbl(.Text), strFormat)
              Else
                ' A leading & plus a digit-inverted magnitude makes bigger magnitudes smaller
                ' strings: -5 gives ...4.999... and -3 gives ...6.999..., so -5 sorts first.
                .Text = "&" & InvNumber(VB6.Format((-CDbl(.Text)), strFormat))
              End If
            Else
              .Text = ""
            End If
            
          End With
        Next intCpt
      Else
        For intCpt = 0 To (.Count - 1)
          With CType(CType(.Item(intCpt), ListViewItem).SubItems.Item(Index - 1), ListViewItem.ListViewSubItem)
            .Tag = .Text & Chr(0) & .Tag
            
            If IsNumeric(.Text) Then
              If CDbl(.Text) >= 0 Then
                .Text = VB6.Format(CDbl(.Text), strFormat)
              Else
                .Text = "&" & InvNumber(VB6.Format((-CDbl(.Text)), strFormat))
              End If
            Else
              .Text = ""
            End If
           End With
        Next intCpt
      End If
    End With
    blnString = True
    
  Case ListDataType.ldtDateTime  'Date et Heure
    ' Year first with fixed-width fields makes string order chronological.
    strFormat = "YYYYMMDDHhNnSs"

    With ListView.Items
      If Index = 1 Then     'Modifier la col d'index 0
        For intCpt = 0 To (.Count - 1)
          With CType(.Item(intCpt), ListViewItem)
            .Tag = .Text & Chr(0) & .Tag
          
            ' For a non-date, CDate fails and is skipped, and IIf then stores an empty string.
            strTempDate = CDate(.Text)
            .Text = IIf(IsDate(.Text), VB6.Format(strTempDate, strFormat), "")
            
          End With
        Next intCpt
      Else
        For intCpt = 0 To (.Count - 1)
          With CType(CType(.Item(intCpt), ListViewItem).SubItems.Item(Index - 1), ListViewItem.ListViewSubItem)
            .Tag = .Text & Chr(0) & .Tag
          
            strTempDate = CDate(.Text)
            .Text = IIf(IsDate(.Text), VB6.Format(strTempDate, strFormat), "")
            End With
        Next intCpt
      End If
    End With
    
  blnString = True
    
    
  End Select

  'Trier le listview
  ListView.Sorting = IIf(Ascending, SortOrder.Ascending, SortOrder.Descending)

  ' Date mode is turned on for any Index above 3, whatever DataType was; the comparer reads
  ' SubItems(Index).
  ListView.ListViewItemSorter = New ListViewItemComparer(Index, Ascending, (Index > 3))
  ListView.Sort()

  If blnString Then

    With ListView.Items
      If Index = 1 Then     'Modifier la col d'index 0
        For lngIndex = 0 To (.Count - 1)
          With CType(.Item(lngIndex), ListViewItem)
          ' Splitting at the first Chr(0) gives back the original text and the earlier Tag.
          lngPos = InStr(.Tag, Chr(0))
          .Text = Left(.Tag, lngPos - 1)
          .Tag = Mid(.Tag, lngPos + 1)
          End With
          
        Next lngIndex
      Else
        For lngIndex = 0 To (.Count - 1)
          With CType(CType(.Item(lngIndex), ListViewItem).SubItems.Item(Index - 1), ListViewItem.ListViewSubItem)
          lngPos = InStr(.Tag, Chr(0))
          .Text = Left(.Tag, lngPos - 1)
          .Tag = Mid(.Tag, lngPos + 1)
          End With
        Next lngIndex
      End If
    End With
  End If

  LockWindowUpdate(0)


  ListView.Cursor = lngCursorOld
 
End Sub

''' <summary>
''' Replaces each digit d with 9 - d and a minus with a space, leaving other characters such as the
''' point; 0012.50 becomes 9987.49. Number is ByVal, so only the returned copy changes.
''' </summary>
Private Function InvNumber(ByVal Number As String) As String

Static Pos As Short

For Pos = 1 To Len(Number)
    Select Case Mid(Number, Pos, 1)
     Case "-"
       Mid(Number, Pos, 1) = " "
     Case "0"
       Mid(Number, Pos, 1) = "9"
     Case "1"
       Mid(Number, Pos, 1) = "8"
     Case "2"
       Mid(Number, Pos, 1) = "7"
     Case "3"
       Mid(Number, Pos, 1) = "6"
     Case "4"
       Mid(Number, Pos, 1) = "5"
     Case "5"
       Mid(Number, Pos, 1) = "4"
     Case "6"
       Mid(Number, Pos, 1) = "3"
     Case "7"
       Mid(Number, Pos, 1) = "2"
     Case "8"
       Mid(Number, Pos, 1) = "1"
     Case "9"
       Mid(Number, Pos, 1) = "0"
    End Select
Next Pos

InvNumber = Number

End Function
''' <summary>
''' Orders ListViewItems by the text of subitem col; the parameterless constructor means column 0,
''' ascending, date mode off.
''' </summary>
Class ListViewItemComparer
    Implements IComparer

    Private col As Integer
    Private ascend As Boolean
    Private _estDate As Boolean

    Public Sub New()
        col = 0
        ascend = True
    End Sub

    Public Sub New(ByVal column As Integer, ByVal ascending As Boolean, ByVal estDate As Boolean)
        col = column
        ascend = ascending
        _estDate = estDate
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' An item lacking the column compares as equal instead of raising an error.
        If col >= CType(x, ListViewItem).SubItems.Count Then Return 0
        If col >= CType(y, ListViewItem).SubItems.Count Then Return 0
        ' Any exception falls through the empty Catch and the function returns 0, treating the
        ' pair as equal.
        Try
            If _estDate Then
                If ascend Then
                    ' Ascending date mode: two non-dates compare as text, a non-date sorts after
                    ' any date, two dates compare by value.
                    If Not IsDate(CType(x, ListViewItem).SubItems(col).Text) AndAlso Not IsDate(CType(y, ListViewItem).SubItems(col).Text) Then Return String.Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text)
                    If Not IsDate(CType(x, ListViewItem).SubItems(col).Text) Then Return 1
                    If Not IsDate(CType(y, ListViewItem).SubItems(col).Text) Then Return -1
                    Return Date.Compare(CDate(CType(x, ListViewItem).SubItems(col).Text), CDate(CType(y, ListViewItem).SubItems(col).Text))
                Else
                    ' Swapping x and y reverses the order and puts non-dates ahead of dates.
                    If Not IsDate(CType(y, ListViewItem).SubItems(col).Text) AndAlso Not IsDate(CType(x, ListViewItem).SubItems(col).Text) Then Return String.Compare(CType(y, ListViewItem).SubItems(col).Text, CType(x, ListViewItem).SubItems(col).Text)
                    If Not IsDate(CType(y, ListViewItem).SubItems(col).Text) Then Return 1
                    If Not IsDate(CType(x, ListViewItem).SubItems(col).Text) Then Return -1
                    Return Date.Compare(CDate(CType(y, ListViewItem).SubItems(col).Text), CDate(CType(x, ListViewItem).SubItems(col).Text))
                End If
            Else
                If ascend Then
                    ' String.Compare here is culture-aware and case-sensitive; Option Compare Text
                    ' does not affect it.
                    Return String.Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text)
                Else
                    Return String.Compare(CType(y, ListViewItem).SubItems(col).Text, CType(x, ListViewItem).SubItems(col).Text)
                End If
            End If
        Catch ex As Exception

        End Try
    End Function
End Class

End Module
