
' moves and sizes any control


Public Class clsControlMoveSize
	
	'user-defined variables declaration
	Const box_Size As Integer = 7
	Private box_Color As Color = Color.White

	'declare control to be manipulated
	Dim m_control As Control
	
	Dim lbl(8) As Label
	Public ReadOnly Property GetSelectedControl As Control
		Get
			Return m_control
		End Get
	End Property
	Public Sub New()
		Dim i As Integer
		For i = 0 To 7
			lbl(i) = New Label
			' Handles are numbered 0 to 7 clockwise from the top-left corner. Each handle's
			' TabIndex carries that number into lbl_MouseMove.
			lbl(i).TabIndex = i
			lbl(i).FlatStyle = FlatStyle.Flat
			lbl(i).BorderStyle = BorderStyle.FixedSingle
			lbl(i).BackColor = box_Color
			' Field initializers run before this constructor body, so arrArrow is already
			' filled here. Its order must match the handle positions set in MoveHandles.
			lbl(i).Cursor = arrArrow(i)
			lbl(i).Text = ""
			lbl(i).BringToFront()
			AddHandler lbl(i).MouseDown, AddressOf lbl_MouseDown
			AddHandler lbl(i).MouseMove, AddressOf lbl_MouseMove
			AddHandler lbl(i).MouseUp, AddressOf lbl_MouseUp
		Next
	End Sub
	'sub to wire both click and mousedown events to all controls to be manipulated
	Public Sub WireControl(ByVal ctl As Control)
	'to change the handles associated with the controls to be manipulated, simply
	'change the control in this sub
	'add a mouse click event in addition to the existing mouse down event
	'if the event handles mutiple ctrls, change this to a shared sub
		AddHandler ctl.Click, AddressOf SelectControl
		' VB binds MouseDown to the MouseEventArgs overload of SelectControl, so selection and
		' handle placement come from the Click event.
		AddHandler ctl.MouseDown, AddressOf SelectControl
	End Sub
	Public Sub SelectControl(ByVal sender As Object, ByVal e As System.EventArgs)
		'to change the handles associated with the controls to be manipulated, simply
		'change the control in this sub
		'Handle both click and mousedown events
		'disassociate handles from last control
		If TypeOf m_control Is Control Then
			' The previous control is restored and unhooked first. Reselecting the same
			' control therefore does not stack duplicate handlers, and oldCursor below records
			' that control's own cursor rather than SizeAll.
			m_control.Cursor = oldCursor
			RemoveHandler m_control.MouseDown, AddressOf ctl_MouseDown
			RemoveHandler m_control.MouseMove, AddressOf ctl_MouseMove
			RemoveHandler m_control.MouseUp, AddressOf ctl_MouseUp
			m_control = Nothing
		End If
		m_control = CType(sender, Control)
		AddHandler m_control.MouseDown, AddressOf ctl_MouseDown
		AddHandler m_control.MouseMove, AddressOf ctl_MouseMove
		AddHandler m_control.MouseUp, AddressOf ctl_MouseUp
		'add handles to selected control
		Dim i As Integer
		For i = 0 To 7
			' Handles go into the control's parent so they share its coordinate space. The
			' control must already have a parent.
			m_control.Parent.Controls.Add(lbl(i))
			lbl(i).BringToFront()
		Next
		'move the handles
		MoveHandles()
		'show the handles
		If m_visible = False Then ShowHandles()
		'manage cursors
		oldCursor = m_control.Cursor
		m_control.Cursor = Cursors.SizeAll
	End Sub
	Public Sub SelectControl(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		Try
		Catch ex As Exception
		End Try
	End Sub
	Private Function ctl_FindLocation() As Point
		Dim pt As Point
		' In the form's coordinates, where ctl_MouseDown puts the control.
		pt = m_control.FindForm().PointToClient(m_control.Parent.PointToScreen(m_control.Location))
		Return pt
	End Function
	Public Sub Remove(Optional ByVal Hide_Handles As Boolean = True)
		'hides handles and releases association with control
		'dissassociate handles
		If Hide_Handles Then
			' Hiding keeps the control selected with its handlers attached, so its next
			' MouseUp shows the handles again. Passing False instead needs the handles to have
			' been placed by an earlier selection.
			HideHandles()
			Try
				' m_control is Nothing when no control was ever selected. The Try absorbs that
				' case.
				m_control.Cursor = oldCursor
			Catch ex As Exception
			End Try
		Else
			'remove handles completely - for cleanup
			Dim i As Integer
			For i = 0 To 7
				lbl(i).Parent.Controls.Remove(lbl(i))
			Next
		End If
		m_visible = False
	End Sub
	Private Sub ShowHandles()
		Dim i As Integer
		' With nothing selected this does nothing, and m_visible stays False.
		If m_control IsNot Nothing Then
			For i = 0 To 7
				lbl(i).Visible = True
			Next
			m_visible = True
		End If
	End Sub
	Private Sub HideHandles()
		Dim i As Integer
		For i = 0 To 7
			lbl(i).Visible = False
		Next
		m_visible = False
	End Sub
	Private Sub MoveHandles() 'Handle myhandles() handles this control events
		Dim myX(7)
		Dim myY(7)
		Dim bs As Integer
		Dim i As Integer
		Dim myheight As Integer
		Dim mywidth As Integer
		' Example: a control at 100,50 sized 200x100 gives handle 0 at 97,47 and handle 4 at
		' 296,146. Each handle is 7 px square, so the handles straddle the control's border.
		Dim myleft As Integer = m_control.Left - box_Size
		Dim mytop As Integer = m_control.Top - box_Size
		mywidth = m_control.Width + box_Size
		myheight = m_control.Height + box_Size
		bs = 4 'for centering the handles - integers
		myX(0) = myleft + bs : myY(0) = mytop + bs
		' The division yields a Double, which is rounded to an Integer when passed to
		' SetBounds.
		myX(1) = myleft + mywidth / 2 : myY(1) = mytop + bs
		myX(2) = myleft + mywidth - bs : myY(2) = mytop + bs
		myX(3) = myleft + mywidth - bs : myY(3) = mytop + myheight / 2
		myX(4) = myleft + mywidth - bs : myY(4) = mytop + myheight - bs
		myX(5) = myleft + mywidth / 2 : myY(5) = mytop + myheight - bs
		myX(6) = myleft + bs : myY(6) = mytop + myheight - bs
		myX(7) = myleft + bs : myY(7) = mytop + myheight / 2
		For i = 0 To 7
			lbl(i).SetBounds(myX(i), myY(i), box_Size, box_Size)
		Next
	End Sub
	Dim dragging As Boolean
	Private start_Left As Integer
	Private start_Top As Integer
	Private start_Width As Integer
	Private start_Height As Integer
	Private start_X As Integer
	Private start_Y As Integer
	Public mouseLocation As New Point
	Private arrArrow() As Cursor = {Cursors.SizeNWSE, Cursors.SizeNS, Cursors.SizeNESW, _
									Cursors.SizeWE, Cursors.SizeNWSE, Cursors.SizeNS, _
									Cursors.SizeNESW, Cursors.SizeWE}
	Private oldCursor As Cursor
	Private Sub lbl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) 'Handle myhandles MouseDown event
		'control has been moved; record parameters of control
		'then hide handles while it is being sized
		'record height and width
		'dragging indicates whether mouse is being dragged
		dragging = True
		' Only the start bounds and the pointer's screen position are recorded here. Handles are
		' not repositioned until MouseUp; lbl_MouseMove sizes by how far the pointer has moved
		' from where the handle was grabbed.
		mouseLocation = CType(sender, Label).PointToScreen(e.Location)
		start_Left = m_control.Left
		start_Top = m_control.Top
		start_Width = m_control.Width
		start_Height = m_control.Height
		'hide handles to reduce screen clutter while sizing
		If m_visible Then HideHandles()
	End Sub
	Const MIN_SIZE As Integer = 20
	Private Sub lbl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) 'Handle myhandles MouseMove event
		'this routine handles the sizing; ensure that an absolute minimum control size 
		'is maintained - otherwise the control may become to small to size; i.e. 1x1 pixl
		Dim w As Integer
		Dim l As Integer = m_control.Left
		Dim t As Integer
		Dim h As Integer
		w = m_control.Width
		t = m_control.Top
		h = m_control.Height
		' e.X and e.Y become that distance: Mono measures a hidden handle's MouseMove in its parent.
		e = New MouseEventArgs(e.Button, e.Clicks, Cursor.Position.X - mouseLocation.X, Cursor.Position.Y - mouseLocation.Y, e.Delta)
		If dragging Then
			Select Case CType(sender, Label).TabIndex
				Case 0
					' Left and top edges are clamped to leave at least MIN_SIZE. With
					' start_Left 100 and start_Width 200, the left edge can go no further
					' right than 280.
					If start_Left + e.X < start_Left + start_Width - MIN_SIZE Then
						l = start_Left + e.X
					Else
						l = start_Left + start_Width - MIN_SIZE
					End If
					If start_Top + e.Y < start_Top + start_Height - MIN_SIZE Then
						t = start_Top + e.Y
					Else
						t = start_Top + start_Height - MIN_SIZE
					End If
					w = start_Left + start_Width - l
					h = start_Top + start_Height - t
				Case 1
					If start_Top + e.Y < start_Top + start_Height - MIN_SIZE Then
						t = start_Top + e.Y
					Else
						t = start_Top + start_Height - MIN_SIZE
					End If
					h = start_Top + start_Height - t
				Case 2
					' Right and bottom edges move by the mouse offset but never shrink below
					' MIN_SIZE. Dragging 30 px left on a 200 px wide control gives a width of
					' 170.
					If start_Width + e.X > MIN_SIZE Then
						w = start_Width + e.X
					Else
						w = MIN_SIZE
					End If
					If start_Top + e.Y < start_Top + start_Height - MIN_SIZE Then
						t = start_Top + e.Y
					Else
						t = start_Top + start_Height - MIN_SIZE
					End If
					h = start_Top + start_Height - t
				Case 3
					If start_Width + e.X > MIN_SIZE Then
						w = start_Width + e.X
					Else
						w = MIN_SIZE
					End If
				Case 4
					If start_Width + e.X > MIN_SIZE Then
						w = start_Width + e.X
					Else
						w = MIN_SIZE
					End If
					If start_Height + e.Y > MIN_SIZE Then
						h = start_Height + e.Y
					Else
						h = MIN_SIZE
					End If
				Case 5
					If start_Height + e.Y > MIN_SIZE Then
						h = start_Height + e.Y
					Else
						h = MIN_SIZE
					End If
				Case 6
					If start_Left + e.X < start_Left + start_Width - MIN_SIZE Then
						l = start_Left + e.X
					Else
						l = start_Left + start_Width - MIN_SIZE
					End If
					w = start_Left + start_Width - l
					If start_Height + e.Y > MIN_SIZE Then
						h = start_Height + e.Y
					Else
						h = MIN_SIZE
					End If
				Case 7
					If start_Left + e.X < start_Left + start_Width - MIN_SIZE Then
						l = start_Left + e.X
					Else
						l = start_Left + start_Width - MIN_SIZE
					End If
					w = start_Left + start_Width - l
			End Select
			'ensure position of control within container; the opposite edge stays where it is
			If l < 0 Then w += l : l = 0
			If t < 0 Then h += t : t = 0
			m_control.SetBounds(l, t, w, h)
		End If
	End Sub
	Private Sub lbl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) 'Handle myhandles MouseUp event
		'reposition handles and redisplay them
		dragging = False
		MoveHandles()
		If Not m_visible Then ShowHandles()
	End Sub
	Private Sub ctl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		'prepare for moving control
		'Binds to MouseDown event
		dragging = True
		'put the control on the topmost level if necessary
		If Not TypeOf m_control.Parent Is Form Then
			' Lifting the control onto its form lets it be dragged outside the bounds of its
			' former container.
			Dim mForm As Form
			mForm = m_control.FindForm()
			With m_control
				.Location = ctl_FindLocation()
				.Parent.Controls.Remove(m_control)
				mForm.Controls.Add(m_control)
				.BringToFront()
			End With
		End If
		'record start position of mouse relative to control
		start_X = e.X
		start_Y = e.Y
		If m_visible Then HideHandles()
	End Sub
	Private Sub ctl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		'move the control
		Dim X1 As Integer
		Dim Y1 As Integer
		'binds to MouseMove event
		If dragging Then
			' The control moves with the mouse, so each step applies only the offset from the
			' grab point. Grabbed at 10,5 and now at 14,5, it moves 4 px right, after which
			' the cursor is again at 10,5 within it.
			X1 = m_control.Left + e.X - start_X
			Y1 = m_control.Top + e.Y - start_Y
			m_control.Left = X1
			m_control.Top = Y1
		End If
	End Sub
	Private Sub ctl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		'end moving, reposition handles to new spot
		'Binds to MouseUp event
		dragging = False
		Dim i As Integer
		For i = 0 To 7
			' Re-adding the handles to the current parent lets them follow a control that
			' MouseDown moved onto the form.
			m_control.Parent.Controls.Add(lbl(i))
			lbl(i).BringToFront()
		Next
		MoveHandles()
		If m_visible = False Then ShowHandles()
	End Sub
	Private m_visible As Boolean
	Public ReadOnly Property IsVisible As Boolean
		Get
			Return m_visible
		End Get
	End Property
End Class
