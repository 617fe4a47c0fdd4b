Option Compare Text
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Module bascombo
	
	
	Public Sub maj_control_enabled(ByRef f As Form, ByRef flg As Short)
		
		Dim ua, ub As Short
		
	End Sub
	
	
	
	
	Public Sub selitem(ByVal n As Integer, ByRef c As Object, Optional ByRef n_pas_trouvé As Object = Nothing) '5/07/2005
		
		'ajout le 5/07/05 select item n° d'enr. sans position et gestion des oublis
		'remplace la séléction par liste sélectionnable
		Dim ui As Short
		Dim ub As Short
		
		Dim n_enr_err As Integer
		
		If IsNothing(n_pas_trouvé) Then
			n_enr_err = -1
		Else
			n_enr_err = n_pas_trouvé
		End If
		
		' Both flags are reset on every call, so err_selitem reports only this call's outcome.
		bascommun.err_selitem = 0
		bascommun.flg_selitem_click = 0
		
		' ui and ub are Short, so the scan overflows on lists beyond 32767 items.
		ub = c.items.count - 1
		ui = 0
		Do While ui <= ub
			If VB6.GetItemData(c, ui) = n Then Exit Do
			ui = ui + 1
		Loop 
		If ui >= c.Items.Count Then
			' When n is absent and no fallback was given, n_enr_err is -1 and any count exceeds
			' it, so the selection is cleared with err_selitem 1. err_selitem 2 only arises when
			' the fallback index is at or past the end, e.g. fallback 5 on a 3-item list.
			If c.Items.Count > n_enr_err Then
				ui = n_enr_err
				bascommun.err_selitem = 1
			Else
				ui = -1
				bascommun.err_selitem = 2
			End If
		End If
		
		' Assigning the index a control already has raises no SelectedIndexChanged. So the
		' selection is forced through a different index first, and cnom has its handler called
		' directly instead.
		If c.selectedindex = ui Then
			If c.Name = "cnom" Then
				'UPGRADE_WARNING: Couldn't resolve default property of object c.findform. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				c.findform.cnom_selectedindexchanged(c, New EventArgs())
			Else
				If c.items.count > 0 Then
					' The detour index always differs from ui: -1 when ui is a real item, 0 when
					' ui is -1. It is set while flg_selitem_click is raised, and the flag is
					' lowered before the final assignment, so only that assignment runs with the
					' flag at 0.
					bascommun.flg_selitem_click = - 1
					'UPGRADE_WARNING: Couldn't resolve default property of object c.ListIndex. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					If ui > - 1 Then
						'UPGRADE_WARNING: Couldn't resolve default property of object c.ListIndex. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						c.selectedindex = - 1
					Else
						'UPGRADE_WARNING: Couldn't resolve default property of object c.ListIndex. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						c.selectedindex = 0
					End If
					bascommun.flg_selitem_click = 0
					'UPGRADE_WARNING: Couldn't resolve default property of object c.ListIndex. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					c.selectedindex = ui
				Else
					' An empty list has no index 0 to detour through. So a placeholder item is
					' added and selected, the selection is moved to ui (always -1 here), and the
					' placeholder is removed, leaving the list empty again.
					bascommun.flg_selitem_click = - 1
					'on va remplir comboc avec une ligne vierge au debut de la combo,
					'cela va avoir pour effet de selectionner n°0 sans passer par
					'cnom_selectedindexchanged
					'UPGRADE_WARNING: Couldn't resolve default property of object c.AddItem(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					c.items.add("temporaire")
					'UPGRADE_WARNING: Couldn't resolve default property of object c.ListIndex. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					c.selectedindex = 0
					bascommun.flg_selitem_click = 0
					'on retablie le bon index sans passer par l'evenement
					'UPGRADE_WARNING: Couldn't resolve default property of object c.ListIndex. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					c.selectedindex = ui
					'UPGRADE_WARNING: Couldn't resolve default property of object c.RemoveItem(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					c.items.removeat(0)
				End If
			End If
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object c.selectedindex. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			c.selectedindex = ui
		End If
		
	End Sub
	
	''' <summary>
	''' Prefix shown before a record's text: the masked marker for cancelled records, three spaces
	''' for records numbered below the table's sep_demo property, nothing otherwise. A table
	''' without sep_demo counts as 0, as in the inicombo routines.
	''' </summary>
	Public Function debut_item_combo(ByRef tb As DAO.Recordset) As String
		Dim nb_demo As Integer = 0
		
		On Error Resume Next
		nb_demo = tb.Properties("sep_demo").Value
		On Error GoTo 0
		If tb.Fields("annule").Value Then
			debut_item_combo = " == masque ==> "
		ElseIf tb.Fields("num").Value < nb_demo Then 
			debut_item_combo = "   "
		Else
			debut_item_combo = ""
		End If
		
	End Function
	
	''' <summary>
	''' n1 is passed to reduc with the field text, a nonzero n2 appends instead of clearing, a
	''' positive n3 caps the fill, and n4 is the exclusive lower bound on num (default 1). Unlike
	''' the other fills, only records whose num_forme equals type_champ are kept, cancelled ones
	''' stay with the masked prefix, and item data holds calcul_num_var_ext(classe_var, num) rather
	''' than num.
	''' </summary>
	Public Sub inicombo4(ByRef c As ComboBox, ByRef t As DAO.Recordset, ByRef champ As String, ByRef ordre As String, ByRef classe_var As Short, ByRef type_champ As Short, Optional ByRef n4 As Object = Nothing, Optional ByRef n1 As Object = Nothing, Optional ByRef n2 As Object = Nothing, Optional ByRef n3 As Object = Nothing)
		
		Dim d, f, v As Short
		Dim nb_demo As Integer
		Dim t_tmp As DAO.Recordset
		Dim n_enr As Integer
		Dim s_err As String
		Dim n_item As Integer
		
		s_err = ""
		
		If IsNothing(n1) Then
			f = 0
		Else
			f = n1
		End If
		If IsNothing(n2) Then
			d = 0
		Else
			d = n2
		End If
		If IsNothing(n3) Then
			v = 0
		Else
			v = n3
		End If
		
		If IsNothing(n4) Then
			n_enr = 1
		Else
			n_enr = n4
		End If
		nb_demo = 0
		' A table without sep_demo leaves nb_demo at 0. The record whose num equals nb_demo is
		' left out of the list.
		On Error Resume Next
		'UPGRADE_WARNING: Couldn't resolve default property of object t.Properties().Value. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		nb_demo = t.Properties("sep_demo").Value
		On Error GoTo 0
		
		If d = 0 Then
			'UPGRADE_WARNING: Couldn't resolve default property of object c.clear(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			c.items.clear()
		End If
		
		If Not (t.EOF And t.BOF) Then
			' The fill walks a clone so the caller's recordset keeps its current record.
			t_tmp = t.Clone()
			index_enr(t_tmp, ordre)
			' The cap is tested before each add, so n3 = 5 stops at 6 items, and items kept by a
			' nonzero n2 count toward it. The loop also ends as soon as the clone reports NoMatch
			' after index_enr.
			Do While Not (t_tmp.EOF Or (c.items.count > v And v > 0) Or t_tmp.NoMatch)
				If t_tmp.Fields("num").Value <> nb_demo And t_tmp.Fields("num").Value > n_enr And t_tmp.Fields("num_forme").Value = type_champ Then
					If flg_debug Then s_err = " - " & calcul_num_var_ext(classe_var, t_tmp.Fields("num").Value)
					n_item = c.items.add((debut_item_combo(t_tmp)) & reduc(t_tmp.Fields(champ).Value, f) & s_err)
					'UPGRADE_WARNING: Couldn't resolve default property of object c.itemdata. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					VB6.SetItemData(c, n_item, calcul_num_var_ext(classe_var, t_tmp.Fields("num").Value))
				End If
				t_tmp.MoveNext()
			Loop 
			t_tmp.Close()
		End If
		
	End Sub
	
	Public Sub inicombo32(ByRef c As ComboBox, ByRef t As DAO.Recordset, ByRef champ1 As String, ByRef champ2 As String, ByRef ordre As String, ByRef flg_masque As Boolean, Optional ByRef n4 As Object = Nothing, Optional ByRef n1 As Object = Nothing, Optional ByRef n2 As Object = Nothing, Optional ByRef n3 As Object = Nothing)
		
		Dim d, f, V2 As Short
		Dim nb_demo As Integer
		Dim t_tmp As DAO.Recordset
		Dim n_enr As Integer
		Dim s_err As String
		
		s_err = ""
		
		If IsNothing(n1) Then
			f = 0
		Else
			f = n1
		End If
		If IsNothing(n2) Then
			d = 0
		Else
			d = n2
		End If
		If IsNothing(n3) Then
			V2 = 0
		Else
			V2 = n3
		End If
		
		If IsNothing(n4) Then
			n_enr = 1
		Else
			n_enr = n4
		End If
		nb_demo = 0
		On Error Resume Next
		'UPGRADE_WARNING: Couldn't resolve default property of object t.Properties().Value. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		nb_demo = t.Properties("sep_demo").Value
		On Error GoTo 0
		
		
		If d = 0 Then
			'UPGRADE_WARNING: Couldn't resolve default property of object c.clear(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			c.items.clear()
		End If
		
		If Not (t.EOF And t.BOF) Then
			t_tmp = t.Clone()
			index_enr(t_tmp, ordre)
			Do While Not (t_tmp.EOF Or (c.items.count > V2 And V2 > 0) Or t_tmp.NoMatch)
				' Cancelled records are listed, with the masked prefix, only when flg_masque is
				' True.
				If t_tmp.Fields("num").Value <> nb_demo And t_tmp.Fields("num").Value > n_enr And Not (t_tmp.Fields("annule").Value And Not flg_masque) Then
					If flg_debug Then s_err = Str(t_tmp.Fields("num").Value)
					'UPGRADE_WARNING: Couldn't resolve default property of object c.ItemData. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					VB6.SetItemData(c, c.items.add((debut_item_combo(t_tmp)) & reduc(t_tmp.Fields(champ1).Value, f) & " (" & reduc(t_tmp.Fields(champ2).Value, f) & ")" & s_err), t_tmp.Fields("num").Value)
				End If
				t_tmp.MoveNext()
			Loop 
			t_tmp.Close()
		End If
		
	End Sub
	
	Public Sub inicombo3(ByRef c As Object, ByRef t As DAO.Recordset, ByRef champ As String, ByRef ordre As String, ByRef flg_masque As Boolean, Optional ByRef n4 As Object = Nothing, Optional ByRef n1 As Object = Nothing, Optional ByRef n2 As Object = Nothing, Optional ByRef n3 As Object = Nothing)
		
		Dim d, f, V2 As Short
		Dim nb_demo As Integer
		Dim t_tmp As DAO.Recordset
		Dim n_enr As Integer
		Dim s_err As String
		Dim n_item As Integer
		
		s_err = ""
		
		If IsNothing(n1) Then
			f = 0
		Else
			f = n1
		End If
		If IsNothing(n2) Then
			d = 0
		Else
			d = n2
		End If
		If IsNothing(n3) Then
			V2 = 0
		Else
			V2 = n3
		End If
		
		If IsNothing(n4) Then
			n_enr = 1
		Else
			n_enr = n4
		End If
		nb_demo = 0
		On Error Resume Next
		'UPGRADE_WARNING: Couldn't resolve default property of object t.Properties().Value. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		nb_demo = t.Properties("sep_demo").Value
		On Error GoTo 0
		
		
		If d = 0 Then
			'UPGRADE_WARNING: Couldn't resolve default property of object c.Items. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			c.Items.Clear()
		End If
		
		If Not (t.EOF And t.BOF) Then
			t_tmp = t.Clone()
			index_enr(t_tmp, ordre)
			Do While Not (t_tmp.EOF Or (c.items.count > V2 And V2 > 0) Or t_tmp.NoMatch)
				If t_tmp.Fields("num").Value <> nb_demo And t_tmp.Fields("num").Value > n_enr And Not (t_tmp.Fields("annule").Value And Not flg_masque) Then
					If flg_debug Then s_err = Str(t_tmp.Fields("num").Value)
					'UPGRADE_WARNING: Couldn't resolve default property of object c.Items. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					n_item = c.Items.Add((debut_item_combo(t_tmp)) & reduc(t_tmp.Fields(champ).Value, f) & s_err)
					'UPGRADE_WARNING: Couldn't resolve default property of object c.ItemData. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					VB6.SetItemData(c, n_item, t_tmp.Fields("num").Value)
				End If
				t_tmp.MoveNext()
			Loop 
			t_tmp.Close()
		End If
		
	End Sub
	
	Public Sub inicombo2(ByRef c As ComboBox, ByRef t As DAO.Recordset, ByRef champ As String, ByRef ordre As String, Optional ByRef n4 As Object = Nothing, Optional ByRef n1 As Object = Nothing, Optional ByRef n2 As Object = Nothing, Optional ByRef n3 As Object = Nothing)
		
		Dim d, f, V2 As Short
		Dim nb_demo As Integer
		Dim t_tmp As DAO.Recordset
		Dim n_enr As Integer
		Dim s_err As String
		
		s_err = ""
		
		If IsNothing(n1) Then
			f = 0
		Else
			f = n1
		End If
		If IsNothing(n2) Then
			d = 0
		Else
			d = n2
		End If
		If IsNothing(n3) Then
			V2 = 0
		Else
			V2 = n3
		End If
		
		If IsNothing(n4) Then
			n_enr = 1
		Else
			n_enr = n4
		End If
		nb_demo = 0
		On Error Resume Next
		'UPGRADE_WARNING: Couldn't resolve default property of object t.Properties().Value. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		nb_demo = t.Properties("sep_demo").Value
		On Error GoTo 0
		
		
		If d = 0 Then
			'UPGRADE_WARNING: Couldn't resolve default property of object c.clear(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			c.items.clear()
		End If
		
		If Not (t.EOF And t.BOF) Then
			t_tmp = t.Clone()
			index_enr(t_tmp, ordre)
			Do While Not (t_tmp.EOF Or (c.items.count > V2 And V2 > 0))
				' Cancelled records are always left out here and no prefix is added. Unlike
				' inicombo3, inicombo32 and inicombo4, this loop does not stop on NoMatch.
				If Not t_tmp.Fields("annule").Value And t_tmp.Fields("num").Value > n_enr And t_tmp.Fields("num").Value <> nb_demo Then
					If flg_debug Then s_err = Str(t_tmp.Fields("num").Value)
					'UPGRADE_WARNING: Couldn't resolve default property of object c.ItemData. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					VB6.SetItemData(c, c.items.add(reduc(t_tmp.Fields(champ).Value, f) & s_err), t_tmp.Fields("num").Value)
				End If
				t_tmp.MoveNext()
			Loop 
			t_tmp.Close()
		End If
		
	End Sub
	
	''' <summary>
	''' Argument roles differ from the other fills: n1 goes to reduc, a nonzero n2 appends, and n4
	''' defaults to -1 so num 0 is included. No sep_demo or cancelled filter applies, and the clone
	''' is closed afterwards.
	''' </summary>
	Public Sub inicombo(ByRef c As ComboBox, ByRef t As DAO.Recordset, ByRef champ As String, ByRef ordre As String, Optional ByRef n4 As Object = Nothing, Optional ByRef n1 As Object = Nothing, Optional ByRef n2 As Object = Nothing, Optional ByRef n3 As Object = Nothing)
		
		Dim x, d, V2 As Short
		Dim t_tmp As DAO.Recordset
		Dim n_enr As Integer
		Dim s_err As String
		
		s_err = ""
		
		If IsNothing(n1) Then
			d = 0
		Else
			d = n1
		End If
		If IsNothing(n2) Then
			x = 0
		Else
			x = n2
		End If
		If IsNothing(n3) Then
			V2 = 0
		Else
			V2 = n3
		End If
		
		If IsNothing(n4) Then
			n_enr = -1
		Else
			n_enr = n4
		End If
		
		If x = 0 Then c.Items.Clear()
		If Not (t.EOF And t.BOF) Then
			t_tmp = t.Clone()
			index_enr(t_tmp, ordre)
			Do While Not (t_tmp.EOF Or (c.items.count > V2 And V2 > 0))
				If t_tmp.Fields("num").Value > n_enr Then
					If flg_debug Then s_err = Str(t_tmp.Fields("num").Value)
					'UPGRADE_WARNING: Couldn't resolve default property of object c.ItemData. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					VB6.SetItemData(c, c.items.add(reduc(t_tmp.Fields(champ).Value, d) & s_err), t_tmp.Fields("num").Value)
				End If
				t_tmp.MoveNext()
			Loop 
			t_tmp.Close()
		End If
		
	End Sub
	
	Public Sub inicombo1(ByRef c As ComboBox, ByRef t As DAO.Recordset, ByRef champ As String, ByRef ordre As String, Optional ByRef n4 As Object = Nothing, Optional ByRef n1 As Object = Nothing, Optional ByRef n2 As Object = Nothing, Optional ByRef n3 As Object = Nothing)
		
		Dim d, f, V2 As Short
		Dim nb_demo As Integer
		Dim t_tmp As DAO.Recordset
		Dim n_enr As Integer
		Dim s_err As String
		
		s_err = ""
		If IsNothing(n1) Then
			f = 0
		Else
			f = n1
		End If
		If IsNothing(n2) Then
			d = 0
		Else
			d = n2
		End If
		If IsNothing(n3) Then
			V2 = 0
		Else
			V2 = n3
		End If
		
		If IsNothing(n4) Then
			n_enr = 1
		Else
			n_enr = n4
		End If
		nb_demo = 0
		On Error Resume Next
		'UPGRADE_WARNING: Couldn't resolve default property of object t.Properties().Value. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		nb_demo = t.Properties("sep_demo").Value
		On Error GoTo 0
		
		
		If d = 0 Then
			'UPGRADE_WARNING: Couldn't resolve default property of object c.clear(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			c.items.clear()
		End If
		
		If Not (t.EOF And t.BOF) Then
			t_tmp = t.Clone()
			index_enr(t_tmp, ordre)
			Do While Not (t_tmp.EOF Or (c.items.count > V2 And V2 > 0))
				' Cancelled records are kept here and shown without any prefix.
				If t_tmp.Fields("num").Value > n_enr And t_tmp.Fields("num").Value <> nb_demo Then
					If flg_debug Then s_err = Str(t_tmp.Fields("num").Value)
					'UPGRADE_WARNING: Couldn't resolve default property of object c.ItemData. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					VB6.SetItemData(c, c.items.add(reduc(t_tmp.Fields(champ).Value, f) & s_err), t_tmp.Fields("num").Value)
				End If
				t_tmp.MoveNext()
			Loop 
			t_tmp.Close()
		End If
		
	End Sub
	
	''' <summary>
	''' Same selection logic as selitem, but it matches on item text. Under Option Compare Text the
	''' match ignores case, and the first equal item wins.
	''' </summary>
	Public Sub selcombo(ByRef s As String, ByRef c As ComboBox, Optional ByRef n_pas_trouvé As Object = Nothing)
		
		'ajout le 5/07/05 select item n° d'enr. sans position et gestion des oublis
		'remplace la séléction par liste sélectionnable
		
		Dim ui As Short
		Dim ub As Short
		
		Dim n_enr_err As Integer
		Dim frm As Object
		
		If IsNothing(n_pas_trouvé) Then
			n_enr_err = -1
		Else
			n_enr_err = n_pas_trouvé
		End If
		
		bascommun.err_selitem = 0
		bascommun.flg_selitem_click = 0
		
		ub = c.items.count - 1
		ui = 0
		Do While ui <= ub
			If c.items.item(ui) = s Then Exit Do
			ui = ui + 1
		Loop 
		If ui >= c.Items.Count Then
			If c.Items.Count > n_enr_err Then
				ui = n_enr_err
				bascommun.err_selitem = 1
			Else
				ui = -1
				bascommun.err_selitem = 2
			End If
		End If
		
		If c.selectedindex = ui Then
			If c.Name = "cnom" Then
				frm = c.FindForm()
				frm.cnom_Click()
			Else
				If c.items.count > 0 Then
					bascommun.flg_selitem_click = - 1
					If ui > - 1 Then
						c.selectedindex = - 1
					Else
						c.selectedindex = 0
					End If
					bascommun.flg_selitem_click = 0
					c.selectedindex = ui
				Else
					bascommun.flg_selitem_click = - 1
					'on va remplir comboc avec une ligne vierge au debut de la combo,
					'cela va avoir pour effet de selectionner n°0 sans passer par
					'cnom_selectedindexchanged
					c.Items.Add("temporaire")
					c.selectedindex = 0
					bascommun.flg_selitem_click = 0
					'on retablie le bon index sans passer par l'evenement
					c.selectedindex = ui
					c.Items.RemoveAt(0)
				End If
			End If
		Else
			c.selectedindex = ui
		End If
		
	End Sub
	
	''' <summary>
	''' Clears the selection of every item except index n_index, or of all items when it is omitted,
	''' since no item has index -1. flg_selitem_click stays raised for the whole loop.
	''' </summary>
	Public Sub deselected_item(ByRef c As ComboBox, Optional ByRef n_index As Object = Nothing)
		
		'idem selcombo_item mais désélectionne tous les autres item que celui pas trouvé
		Dim ub, ui As Short
		'UPGRADE_NOTE: n_enr_err was upgraded to n_enr_err_renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim n_enr_err_renamed As Short
		
		If IsNothing(n_index) Then
			n_enr_err_renamed = - 1
		Else
			n_enr_err_renamed = n_index
		End If
		
		bascommun.flg_selitem_click = - 1
		
		ub = c.items.count - 1
		For ui = 0 To ub
			'UPGRADE_WARNING: Couldn't resolve default property of object c.selectedItem(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			If c.selectedItem(ui) And ui <> n_enr_err_renamed Then
				'UPGRADE_WARNING: Couldn't resolve default property of object c.selectedItem(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				c.selectedItem(ui) = False
				c.Refresh()
			End If
		Next ui
		
		bascommun.flg_selitem_click = 0
		
	End Sub
	
	''' <summary>
	''' Returns the item data of the lowest-index selected item, or -1 when none is selected. An
	''' item whose data is -1 cannot be told apart from no selection.
	''' </summary>
	Public Function num_item_selected(ByRef c As ListBox) As Integer
		
		Dim b As Short
		Dim n As Integer
		
		n = - 1
		For b = 0 To c.Items.Count - 1
			If c.GetSelected(b) Then
				n = VB6.GetItemData(c, b)
				Exit For
			End If
		Next b
		
		num_item_selected = n
		
	End Function
	
	Public Sub init_cmedecin(ByRef c As ComboBox, Optional ByRef n As Object = Nothing)
		
		Dim tb As DAO.Recordset
		Dim n_enr As Integer
		
		' The list is cleared before the Enabled test, so a disabled combo is left empty.
		c.Items.Clear()
		If Not c.Enabled Then Exit Sub
		
		tb = bascommun.medecin.Clone
		If Not (tb.BOF And tb.EOF) Then tb.MoveFirst()
		
		Do Until tb.EOF
			If tb.Fields("annule").Value = False Then
				' num is stored as item data so selitem can select by record number. Cancelled
				' records are skipped, and rows come in the clone's order since no index_enr is
				' applied.
				c.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(tb.Fields("nom").Value + " " + tb.Fields("prenom").Value, tb.Fields("num").Value))
			End If
			
			tb.MoveNext()
		Loop 
		tb.Close()
		
		If Not IsNothing(n) Then
			n_enr = n
			' No fallback is passed, so an unknown n clears the selection with err_selitem 1.
			selitem(n_enr, c)
		End If
		
	End Sub
	
	''' <summary>
	''' pos must not exceed the item count, or Insert throws.
	''' </summary>
	Public Sub additem_tri(ByRef c As ListBox, ByRef t As String, ByRef pos As Short)
		
		'permet de rajouter item en respectant ordre alpha. de la liste
		
		Dim n1, n2 As String
		Dim ir, ui As Short
		
		For ui = pos To c.Items.Count - 1
			
			' Only the first word after the first 11 characters is compared, e.g.
			' "12345678901Alpha beta" sorts on "Alpha".
			n1 = Mid(VB6.GetItemString(c, ui), 12)
			ir = InStr(n1, " ")
			If ir = 0 Then ir = Len(n1) + 1
			n1 = Left(n1, ir - 1)
			n2 = Mid(t, 12)
			ir = InStr(n2, " ")
			If ir = 0 Then ir = Len(n2) + 1
			n2 = Left(n2, ir - 1)
			' t goes before the first item whose key sorts strictly after its own, ignoring case.
			' With equal keys t goes after them, and when no key is larger the For leaves ui at
			' Count, so t is appended.
			If StrComp(n1, n2, CompareMethod.Text) > 0 Then Exit For
		Next ui
		
		c.Items.Insert(ui, t)
		
	End Sub
	
	Public Function cherche_item(ByRef s As String, ByRef c As ComboBox) As Boolean
		
		Dim s2 As String
		Dim ui As Short
		
		' An empty s returns False without scanning.
		If s = "" Then Exit Function
		
		s2 = EffaceAccent(s)
		For ui = 0 To c.items.count - 1
			If c.selecteditem(ui) Then
				' Only selected items are compared, after both sides go through EffaceAccent. The
				' = ignores case under Option Compare Text.
				If EffaceAccent(c.selectedtext(ui)) = s2 Then
					cherche_item = True
					Exit For
				End If
			End If
		Next ui
		
	End Function
	
	Public Sub sup_item_vet(ByRef c As ComboBox)
		
		Dim ui As Short
		
		' Walking backwards keeps RemoveAt from shifting items not yet visited. InStr follows
		' Option Compare Text, so "acc vet" in any casing is removed.
		For ui = c.Items.Count - 1 To 0 Step - 1
			If InStr(VB6.GetItemString(c, ui), "acc vet") > 0 Then c.Items.RemoveAt(ui)
		Next ui
		
	End Sub
End Module
