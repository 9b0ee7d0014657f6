' Applies clipboard objects to a chart in several ways: adding them as new items, copying their
' style, size or one edge position onto the current selection, or pasting them as an inset bevel
' layer; it also finds a node's place in the selection and rebuilds the chart from an XML file.
' Every paste routine reads the shared clipboard collection, and the toolbar and bevel pastes add
' those very instances to the target chart, nodes first and arrows after. The bevel, property,
' size, width, height, top and left pastes end by calling clipCopy on the target when the
' clipboard is not empty. The toolbar paste also writes box defaults on the fcx field, reads
' iLastX and iLastY, and calls NextLocationVertical with each placed box's size.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Xml
Imports MindFusion.FlowChartX
Imports System.Drawing.Imaging
Imports System.Drawing.Text

Partial Class DiagramForm
	Inherits System.Windows.Forms.UserControl

#Region "Private helper methods"
	Private Sub clipPasteFromToolbar(ByVal target As FlowChart, ByVal pOffset As PointF)
		Dim x As Integer
		Dim obj As ChartObject

		' Only Box entries set the fcx defaults here; with several boxes each one overwrites the
		' last, so the final box in the clipboard decides the style, template and rotation.
		For Each obj In clipboard
			Dim objN As Node
			If TypeOf obj Is Node Then
				objN = DirectCast(obj, Node)
				If TypeOf objN Is Box Then
					Dim objB As Box
					objB = CType(objN, Box)
					fcx.BoxStyle = EBoxStyle.bsTemplateDraw
					fcx.ShapeTemplate = objB.ShapeTemplate
					fcx.ShapeRotation = objB.ShapeRotation
				End If

			End If
		Next obj


		' A non-empty selection switches the paste into restyling the selected objects; an empty
		' one adds the clipboard objects as new items.
		If target.Selection.Objects.Count >= 1 Then
			Dim objnode As Node
			' Only clipboard Boxes drive this branch; other nodes and arrows in the clipboard are
			' skipped. With several boxes, each pass overwrites the same targets, so the last
			' box's values remain.
			For Each obj In clipboard
				If TypeOf obj Is Node Then
					objnode = DirectCast(obj, Node)
					If TypeOf objnode Is Box Then

						Dim objBoxFromClip As Box
						objBoxFromClip = CType(objnode, Box)
						fcx.BoxStyle = EBoxStyle.bsTemplateDraw
						fcx.ShapeTemplate = objBoxFromClip.ShapeTemplate
						fcx.ShapeRotation = objBoxFromClip.ShapeRotation
						' These go on the target chart itself, not on any one object.
						target.Font = objBoxFromClip.Font
						target.BoxPen = objBoxFromClip.Pen
						target.BoxPen.DashStyle = objBoxFromClip.PenDashStyle
						target.BoxPen.Width = objBoxFromClip.PenWidth

						target.ShadowOffsetX = objBoxFromClip.ShadowOffsetX
						target.ShadowOffsetY = objBoxFromClip.ShadowOffsetY
						target.Tag = objBoxFromClip.Tag
						target.ToolTip = objBoxFromClip.ToolTip

						Dim k As Integer
						' Every selected node takes the clipboard node's anchors, font, pen,
						' shadow, lock, layout flag, tag and tooltip; arrows in the selection are
						' left alone.
						For k = 0 To target.Selection.Objects.Count - 1
							If TypeOf target.Selection.Objects.Item(k) Is Node Then
								Dim objNodeWithin As Node
								objNodeWithin = DirectCast(target.Selection.Objects.Item(k), Node)
								target.Selection.Objects.Item(k).AnchorPattern = objnode.AnchorPattern
								target.Selection.Objects.Item(k).Font = objnode.Font
								target.Selection.Objects.Item(k).IgnoreLayout = objnode.IgnoreLayout
								target.Selection.Objects.Item(k).Locked = objnode.Locked
								target.Selection.Objects.Item(k).Pen = objnode.Pen
								target.Selection.Objects.Item(k).PenDashStyle = objnode.PenDashStyle
								target.Selection.Objects.Item(k).PenWidth = objnode.PenWidth
								target.Selection.Objects.Item(k).ShadowOffsetX = objnode.ShadowOffsetX
								target.Selection.Objects.Item(k).ShadowOffsetY = objnode.ShadowOffsetY
								target.Selection.Objects.Item(k).Tag = objnode.Tag
								target.Selection.Objects.Item(k).ToolTip = objnode.ToolTip
								' Style, shape template and rotation exist only on boxes, so other
								' node kinds get just the common properties above.
								If TypeOf target.Selection.Objects.Item(k) Is Box Then

									Dim objBoxWithin As Box
									objBoxWithin = CType(target.Selection.Objects.Item(k), Box)
									objBoxWithin.Style = objBoxFromClip.Style
									objBoxWithin.ShapeTemplate = objBoxFromClip.ShapeTemplate
									objBoxWithin.ShapeRotation = objBoxFromClip.ShapeRotation
								End If
							End If
						Next k
					End If
				End If
			Next obj
			' The selection is cleared only after every clipboard box has been applied to it.
			target.Selection.Clear()

		Else
			target.Selection.Clear()
			' Clearing happens before the empty check, so an empty clipboard still deselects
			' everything.
			If clipboard.Count = 0 Then Exit Sub

			' Nodes are added in a pass of their own so that every node is in the chart before any
			' arrow is added.
			For Each obj In clipboard
				If TypeOf obj Is Node Then
					target.Add(obj)
					target.Selection.AddObject(obj)
					PropertyGrid1.SelectedObject = obj
					Dim node As Node = DirectCast(obj, Node)
					Dim currentBounds As RectangleF = node.BoundingRect
					If TypeOf node Is Box Then
						' With a zero offset the box keeps its size and moves to the next free
						' spot at (iLastX, iLastY); otherwise that spot is ignored and its own
						' bounds are shifted, e.g. a box at (50, 30) with offset (200, 100) lands
						' at (250, 130).
						currentBounds.X = iLastX
						currentBounds.Y = iLastY
						If (pOffset.X = 0) And (pOffset.Y = 0) Then
							node.BoundingRect = currentBounds
						Else
							Dim AlignRect As RectangleF = node.BoundingRect
							AlignRect.Offset(pOffset)
							node.BoundingRect = AlignRect
							fcx.ScrollTo(node.BoundingRect.X - 300, node.BoundingRect.Y - 300)
							fcx.ZoomToFit()
						End If
						' Runs in both cases with the box's unchanged width and height, since
						' currentBounds only had X and Y replaced.
						NextLocationVertical(CInt(currentBounds.Width), CInt(currentBounds.Height))
					End If
				End If
			Next obj
			For Each obj In clipboard
				If TypeOf obj Is MindFusion.FlowChartX.Arrow Then
					target.Add(obj)
					target.Selection.AddObject(obj)
				End If
			Next obj
		End If
	End Sub

	''' <summary>
	''' Pastes the clipboard as a bevel layer: each node is shrunk by the offset and centred inside
	''' its old bounds with a transparent frame, and arrow bends are nudged by 10.
	''' </summary>
	Private Sub clipPasteBevel(ByVal target As FlowChart, ByVal pOffset As PointF)
		target.Selection.Clear()
		' Clearing comes first, so an empty clipboard still leaves nothing selected.
		If clipboard.Count = 0 Then Exit Sub

		Dim obj As ChartObject

		' The clipboard instances themselves are added, so the loops below change objects already
		' in the chart.
		For Each obj In clipboard
			If TypeOf obj Is Node Then
				target.Add(obj)
				target.Selection.AddObject(obj)
				PropertyGrid1.SelectedObject = obj
			End If
		Next obj
		For Each obj In clipboard
			If TypeOf obj Is MindFusion.FlowChartX.Arrow Then
				target.Add(obj)
				target.Selection.AddObject(obj)
			End If
		Next obj

		For Each obj In clipboard
			' Shrinks by the offset and moves by half of it, keeping the centre: bounds 100x60 at
			' (10, 10) with offset (20, 10) become 80x50 at (20, 15). A lone Box is skipped here
			' and handled below.
			If TypeOf obj Is Node AndAlso Not (clipboard.Count = 1 AndAlso TypeOf obj Is Box) Then
				Dim objNode As Node = DirectCast(obj, Node)
				Dim newBound As RectangleF = objNode.BoundingRect
				newBound.Width = Math.Abs(newBound.Width - pOffset.X)
				newBound.Height = Math.Abs(newBound.Height - pOffset.Y)
				newBound.Offset(pOffset.X / 2, pOffset.Y / 2)
				objNode.BoundingRect = newBound
				objNode.FrameColor = Color.Transparent
			End If
		Next obj
		' Together with the loop above, each node is shrunk exactly once: a lone Box here, every
		' other node above; for several boxes this pass only reassigns the bounds already set.
		For Each obj In clipboard
			If TypeOf obj Is Node Then
				Dim node As Node = DirectCast(obj, Node)
				Dim ctrlBounds As RectangleF = node.BoundingRect
				If TypeOf node Is Box Then
					If clipboard.Count = 1 Then
						ctrlBounds.Width = Math.Abs(ctrlBounds.Width - pOffset.X)
						ctrlBounds.Height = Math.Abs(ctrlBounds.Height - pOffset.Y)
						ctrlBounds.Offset(pOffset.X / 2, pOffset.Y / 2)
					End If
					node.BoundingRect = ctrlBounds
					node.FrameColor = Color.Transparent
				End If
			End If
			If TypeOf obj Is MindFusion.FlowChartX.Arrow Then
				Dim currentArrow As MindFusion.FlowChartX.Arrow = DirectCast(obj, MindFusion.FlowChartX.Arrow)
				Dim currentPoint As PointF
				Dim i As Integer
				' Only interior control points move, by 10 in both directions; the first and last
				' points stay where they are.
				For i = 1 To currentArrow.ControlPoints.Count - 2
					currentPoint = currentArrow.ControlPoints.Item(i)
					currentArrow.ControlPoints.Item(i) = New PointF(currentPoint.X + 10, currentPoint.Y + 10)
				Next i
				' Rebuilds the arrow from the edited control points so the shifted points take
				' effect.
				currentArrow.UpdateFromPoints()
			End If
		Next obj
		clipCopy(target)
	End Sub

	''' <summary>
	''' Copies fill, frame, font, pen, shadow, anchors, lock, tag and tooltip from each clipboard
	''' node onto every selected node; with several clipboard nodes the last one's values remain.
	''' </summary>
	Private Sub clipPasteProperties(ByVal target As FlowChart)
		Dim obj As ChartObject
		Dim i As Integer
		For Each obj In clipboard
			If TypeOf obj Is Node Then
				Dim objNode As Node = DirectCast(obj, Node)
				Dim BR As RectangleF = objNode.BoundingRect
				For i = 0 To target.Selection.Objects.Count - 1
					If TypeOf target.Selection.Objects.Item(i) Is Node Then
						Dim objNodeWithin As Node = DirectCast(target.Selection.Objects.Item(i), Node)
						target.Selection.Objects.Item(i).AnchorPattern = objNode.AnchorPattern
						target.Selection.Objects.Item(i).Brush = objNode.Brush
						target.Selection.Objects.Item(i).FillColor = objNode.FillColor
						target.Selection.Objects.Item(i).Font = objNode.Font
						target.Selection.Objects.Item(i).FrameColor = objNode.FrameColor
						target.Selection.Objects.Item(i).IgnoreLayout = objNode.IgnoreLayout
						target.Selection.Objects.Item(i).Locked = objNode.Locked
						target.Selection.Objects.Item(i).Pen = objNode.Pen
						target.Selection.Objects.Item(i).PenDashStyle = objNode.PenDashStyle
						target.Selection.Objects.Item(i).PenWidth = objNode.PenWidth
						target.Selection.Objects.Item(i).ShadowColor = objNode.ShadowColor
						target.Selection.Objects.Item(i).ShadowOffsetX = objNode.ShadowOffsetX
						target.Selection.Objects.Item(i).ShadowOffsetY = objNode.ShadowOffsetY
						target.Selection.Objects.Item(i).Tag = objNode.Tag
						target.Selection.Objects.Item(i).ToolTip = objNode.ToolTip
					End If
				Next i
			End If
			' The interior points shifted here belong to the clipboard's arrow, not to any
			' selected object.
			If TypeOf obj Is MindFusion.FlowChartX.Arrow Then
				Dim currentArrow As MindFusion.FlowChartX.Arrow = DirectCast(obj, MindFusion.FlowChartX.Arrow)
				Dim currentPoint As PointF
				For i = 1 To currentArrow.ControlPoints.Count - 2
					currentPoint = currentArrow.ControlPoints.Item(i)
					currentArrow.ControlPoints.Item(i) = New PointF(currentPoint.X + 10, currentPoint.Y + 10)
				Next i
				For i = 0 To target.Selection.Objects.Count - 1
					If TypeOf target.Selection.Objects.Item(i) Is MindFusion.FlowChartX.Arrow Then
					End If
				Next i
			End If
		Next obj
		' The loops do nothing on an empty clipboard, so this check only stops clipCopy from
		' running.
		If clipboard.Count = 0 Then Exit Sub

		clipCopy(target)
	End Sub
	''' <summary>
	''' Gives every selected node the width and height of a clipboard node; with several clipboard
	''' nodes the last one's size remains.
	''' </summary>
	Private Sub clipPasteSize(ByVal target As FlowChart)
		Dim obj As ChartObject
		Dim i As Integer
		For Each obj In clipboard
			If TypeOf obj Is Node Then
				Dim objNode As Node = DirectCast(obj, Node)
				Dim BR As RectangleF = objNode.BoundingRect
				For i = 0 To target.Selection.Objects.Count - 1
					If TypeOf target.Selection.Objects.Item(i) Is Node Then
						Dim objNodeWithin As Node = DirectCast(target.Selection.Objects.Item(i), Node)
						' Both dimensions come from the clipboard node, so a 120x40 clipboard box
						' makes a 60x90 selected node 120x40.
						objNodeWithin.Resize(BR.Width, BR.Height)
					End If
				Next i
			End If
			If TypeOf obj Is MindFusion.FlowChartX.Arrow Then
				Dim currentArrow As MindFusion.FlowChartX.Arrow = DirectCast(obj, MindFusion.FlowChartX.Arrow)
				Dim currentPoint As PointF
				For i = 1 To currentArrow.ControlPoints.Count - 2
					currentPoint = currentArrow.ControlPoints.Item(i)
					currentArrow.ControlPoints.Item(i) = New PointF(currentPoint.X + 10, currentPoint.Y + 10)
				Next i
				For i = 0 To target.Selection.Objects.Count - 1
					If TypeOf target.Selection.Objects.Item(i) Is MindFusion.FlowChartX.Arrow Then
					End If
				Next i
			End If
		Next obj
		If clipboard.Count = 0 Then Exit Sub

		clipCopy(target)


	End Sub

	''' <summary>
	''' Like clipPasteSize but copies only the width; each selected node keeps its own height.
	''' </summary>
	Private Sub clipPasteWidth(ByVal target As FlowChart)
		Dim obj As ChartObject
		Dim i As Integer
		For Each obj In clipboard
			If TypeOf obj Is Node Then
				Dim objNode As Node = DirectCast(obj, Node)
				Dim BR As RectangleF = objNode.BoundingRect
				For i = 0 To target.Selection.Objects.Count - 1
					If TypeOf target.Selection.Objects.Item(i) Is Node Then
						Dim objNodeWithin As Node = DirectCast(target.Selection.Objects.Item(i), Node)
						objNodeWithin.Resize(BR.Width, objNodeWithin.BoundingRect.Height)
					End If
				Next i
			End If
			If TypeOf obj Is MindFusion.FlowChartX.Arrow Then
				Dim currentArrow As MindFusion.FlowChartX.Arrow = DirectCast(obj, MindFusion.FlowChartX.Arrow)
				Dim currentPoint As PointF
				For i = 1 To currentArrow.ControlPoints.Count - 2
					currentPoint = currentArrow.ControlPoints.Item(i)
					currentArrow.ControlPoints.Item(i) = New PointF(currentPoint.X + 10, currentPoint.Y + 10)
				Next i
				For i = 0 To target.Selection.Objects.Count - 1
					If TypeOf target.Selection.Objects.Item(i) Is MindFusion.FlowChartX.Arrow Then
					End If
				Next i
			End If
		Next obj
		If clipboard.Count = 0 Then Exit Sub

		clipCopy(target)
	End Sub

	''' <summary>
	''' Copies only the clipboard node's height onto each selected node, keeping each one's own
	''' width.
	''' </summary>
	Private Sub clipPasteHeight(ByVal target As FlowChart)
		Dim obj As ChartObject
		Dim i As Integer
		For Each obj In clipboard
			If TypeOf obj Is Node Then
				Dim objNode As Node = DirectCast(obj, Node)
				Dim BR As RectangleF = objNode.BoundingRect
				For i = 0 To target.Selection.Objects.Count - 1
					If TypeOf target.Selection.Objects.Item(i) Is Node Then
						Dim objNodeWithin As Node = DirectCast(target.Selection.Objects.Item(i), Node)
						objNodeWithin.Resize(objNodeWithin.BoundingRect.Width, BR.Height)
					End If
				Next i
			End If
			If TypeOf obj Is MindFusion.FlowChartX.Arrow Then
				Dim currentArrow As MindFusion.FlowChartX.Arrow = DirectCast(obj, MindFusion.FlowChartX.Arrow)
				Dim currentPoint As PointF
				For i = 1 To currentArrow.ControlPoints.Count - 2
					currentPoint = currentArrow.ControlPoints.Item(i)
					currentArrow.ControlPoints.Item(i) = New PointF(currentPoint.X + 10, currentPoint.Y + 10)
				Next i
				For i = 0 To target.Selection.Objects.Count - 1
					If TypeOf target.Selection.Objects.Item(i) Is MindFusion.FlowChartX.Arrow Then
					End If
				Next i
			End If
		Next obj
		If clipboard.Count = 0 Then Exit Sub

		clipCopy(target)
	End Sub

	''' <summary>
	''' Aligns the top edge of every selected node to a clipboard node's top while keeping each
	''' node's own left edge.
	''' </summary>
	Private Sub clipPasteTop(ByVal target As FlowChart)
		Dim obj As ChartObject
		Dim i As Integer
		For Each obj In clipboard
			If TypeOf obj Is Node Then
				Dim objNode As Node = DirectCast(obj, Node)
				Dim BR As RectangleF = objNode.BoundingRect
				For i = 0 To target.Selection.Objects.Count - 1
					If TypeOf target.Selection.Objects.Item(i) Is Node Then
						Dim objNodeWithin As Node = DirectCast(target.Selection.Objects.Item(i), Node)
						' A clipboard box with top 40 moves a selected node at (100, 75) to (100,
						' 40).
						objNodeWithin.Move(objNodeWithin.BoundingRect.Left, BR.Top)
					End If
				Next i
			End If
			If TypeOf obj Is MindFusion.FlowChartX.Arrow Then
				Dim currentArrow As MindFusion.FlowChartX.Arrow = DirectCast(obj, MindFusion.FlowChartX.Arrow)
				Dim currentPoint As PointF
				For i = 1 To currentArrow.ControlPoints.Count - 2
					currentPoint = currentArrow.ControlPoints.Item(i)
					currentArrow.ControlPoints.Item(i) = New PointF(currentPoint.X + 10, currentPoint.Y + 10)
				Next i
				For i = 0 To target.Selection.Objects.Count - 1
					If TypeOf target.Selection.Objects.Item(i) Is MindFusion.FlowChartX.Arrow Then
					End If
				Next i
			End If
		Next obj
		If clipboard.Count = 0 Then Exit Sub

		clipCopy(target)
	End Sub

	''' <summary>
	''' Aligns the left edge of every selected node to a clipboard node's left edge while keeping
	''' each node's own top.
	''' </summary>
	Private Sub clipPasteLeft(ByVal target As FlowChart)
		Dim obj As ChartObject
		Dim i As Integer
		For Each obj In clipboard
			If TypeOf obj Is Node Then
				Dim objNode As Node = DirectCast(obj, Node)
				Dim BR As RectangleF = objNode.BoundingRect
				For i = 0 To target.Selection.Objects.Count - 1
					If TypeOf target.Selection.Objects.Item(i) Is Node Then
						Dim objNodeWithin As Node = DirectCast(target.Selection.Objects.Item(i), Node)
						objNodeWithin.Move(BR.Left, objNodeWithin.BoundingRect.Top)
					End If
				Next i
			End If
			If TypeOf obj Is MindFusion.FlowChartX.Arrow Then
				Dim currentArrow As MindFusion.FlowChartX.Arrow = DirectCast(obj, MindFusion.FlowChartX.Arrow)
				Dim currentPoint As PointF
				For i = 1 To currentArrow.ControlPoints.Count - 2
					currentPoint = currentArrow.ControlPoints.Item(i)
					currentArrow.ControlPoints.Item(i) = New PointF(currentPoint.X + 10, currentPoint.Y + 10)
				Next i
				For i = 0 To target.Selection.Objects.Count - 1
					If TypeOf target.Selection.Objects.Item(i) Is MindFusion.FlowChartX.Arrow Then
					End If
				Next i
			End If
		Next obj
		If clipboard.Count = 0 Then Exit Sub

		clipCopy(target)
	End Sub


	''' <summary>
	''' Returns the node's position in the given chart's selection, or -1 when it is not selected;
	''' the fcx parameter shadows the field of the same name.
	''' </summary>
	Private Function indexInSelection(ByVal fcx As FlowChart, ByVal node As Node) As Integer
		' The Contains check returns early so the scan below runs only for nodes known to be
		' selected.
		If Not fcx.Selection.Objects.Contains(node) Then Return -1

		Dim i As Integer
		For i = 0 To fcx.Selection.Objects.Count - 1
			' Compares by reference, so only the same instance matches, not an equal-looking node.
			If fcx.Selection.Objects.Item(i) Is node Then Return i
		Next

		Return -1
	End Function

	''' <summary>
	''' The chart is cleared only after the file loads, so a file that cannot be loaded is reported
	''' and the chart is kept.
	''' </summary>
	Private Sub LoadXML(ByVal file As String)


		Dim doc As New XmlDocument
		' With no resolver, the document loads without fetching external DTDs or entities.
		doc.XmlResolver = Nothing

		Try
			doc.Load(file)
		Catch ex As Exception
			System.Windows.Forms.MessageBox.Show(ex.Message)
			Exit Sub
		End Try

		fcx.ClearAll()

		Dim docNode As XmlNode
		' Every top-level child of the document is walked, and _yIndent is reset to 5 before each
		' one so each subtree starts from the same vertical start.
		For Each docNode In doc.ChildNodes
			_yIndent = 5
			CreateXMLSubTree(5, Nothing, docNode)
		Next

		' Refits the chart document around whatever the subtree calls created, passing 5 as the
		' argument.
		fcx.FitDocToObjects(5)

	End Sub

#End Region

End Class
