' Reads the text of a CII neutral file into header-block objects, works out the 3D location of
' every node, and builds WPF 3D visuals and an HTML report from the result. The constructor picks
' a version-specific factory and sets up the shared log. ParseC2Model then splits the text into
' "#$ " blocks, has the factory create each block, parses the blocks, and passes the elements and
' the optional coordinate block to cNodeGroups. cNodeGroups chains elements into groups, drops
' repeated joint nodes, orders the groups so each can be placed from an earlier one, and sums
' element deltas into coordinates, which end up in FinalCIIJointLocations. The GetGraphics methods
' read those locations and the import-status map, so ParseC2Model must succeed before any drawing.
Imports ZENLELIX.C2Interface.Factory
Imports ZENLELIX.C2Interface.HeaderBlocks
Imports ZENLELIX.C2Interface.TroubleshootingAssistant
Imports ZENLELIX.Math.Gr3D
Imports ZENLELIX.PropGrid.Logger
Imports System.Text.RegularExpressions
Imports System.Windows
Imports System.Windows.Media

''' <summary>
''' Holds one parsed file. Only the string constructor can build an instance, and a construction
''' that gets past the version check registers the instance in cC2ModelSingleton.
''' </summary>
Public Class cC2Model

#Region "Classes"
	''' <summary>
	''' One end of an element. dX/dY/dZ hold the element's delta when the node is an element start
	''' node and stay zero for end nodes. X/Y/Z stay zero until a cNodeGroup coordinate method fills
	''' them from those deltas.
	''' </summary>
	Public Class cNode
		Public NodeNumber As Integer
		''' <summary>
		''' Index of the chain Populate put this node in; used only there to cut the flat node list
		''' into groups.
		''' </summary>
		Public NodeGroup As Integer

		Public dX As Double
		Public dY As Double
		Public dZ As Double

		Public X As Double
		Public Y As Double
		Public Z As Double

		Public Sub New(ByVal inNodeNumber As Integer, ByVal inNodeGroup As Integer)
			NodeNumber = inNodeNumber
			NodeGroup = inNodeGroup
		End Sub

		Public Overrides Function ToString() As String
			Return (String.Format("Node = {0}:   [dX, dY, dZ] = [{1}, {2}, {3}],   [X, Y, Z] = [{4}, {5}, {6}]", NodeNumber, dX, dY, dZ, X, Y, Z))
		End Function

		Friend Function GetReport() As String
			Dim StringToReturn As String = ""

			StringToReturn &= $"    Node Number = [{NodeNumber}]{Environment.NewLine}"
			StringToReturn &= $"        [dX, dY, dZ] = {dX}, {dY}, {dZ}{Environment.NewLine}"
			StringToReturn &= $"        [X, Y, Z] = {X}, {Y}, {Z}{Environment.NewLine}"

			Return StringToReturn
		End Function

	End Class

	''' <summary>
	''' A run of connected elements, held as an ordered node list in which each node's delta leads
	''' to the next node, so a node's position is the group's start plus the sum of the deltas
	''' before it.
	''' </summary>
	Public Class cNodeGroup
		Public Nodes As New List(Of cNode)

		''' <summary>
		''' IDs of the other groups that share at least one node number, filled by
		''' PopulateLinkedNodeGroupIDs and shown only in the reports.
		''' </summary>
		Friend ListOfLinkedNodeGroupIDs As New List(Of Integer)
		''' <summary>
		''' Place in the placement order. Integer.MaxValue marks a group that is not yet ordered, so
		''' sorting by ID moves such groups to the end.
		''' </summary>
		Friend ID As Integer = Integer.MaxValue
		Private m_HeaderBlock_CoordinateData As cC2HeaderBlock_CoordinateData
		''' <summary>
		''' True when the group can be placed without another group. That is the case for the group
		''' with ID 0, which serves as the anchor, or when one of its node numbers has an entry in
		''' the coordinate block. With no coordinate block it is False for every group except ID 0.
		''' </summary>
		Friend ReadOnly Property ReferenceCoordinateProvided As Boolean

			Get
				If ID = 0 Then
					Return True
				Else
					Dim CoordinateFound As Boolean = False
					For i As Integer = 0 To Nodes.Count - 1

						If m_HeaderBlock_CoordinateData IsNot Nothing Then
							If m_HeaderBlock_CoordinateData.CoordinateData.ContainsKey(Nodes(i).NodeNumber) Then
								CoordinateFound = True
								Exit For
							End If
						End If

					Next
					Return CoordinateFound

				End If

			End Get

		End Property

		Sub New(inHeaderBlock_CoordinateData As cC2HeaderBlock_CoordinateData)
			m_HeaderBlock_CoordinateData = inHeaderBlock_CoordinateData
		End Sub

		''' <summary>
		''' Groups are linked when they share any node number, and an empty group is never linked.
		''' The nested scan costs the product of the two node counts.
		''' </summary>
		Friend Shared Function AreNodeGroupsLinked(inNodeGroup1 As cNodeGroup, inNodeGroup2 As cNodeGroup) As Boolean

			If inNodeGroup1.Nodes.Count = 0 Then
				Return False
			End If

			If inNodeGroup2.Nodes.Count = 0 Then
				Return False
			End If

			For i As Integer = 0 To inNodeGroup2.Nodes.Count - 1
				For j As Integer = 0 To inNodeGroup1.Nodes.Count - 1
					If inNodeGroup2.Nodes(i).NodeNumber = inNodeGroup1.Nodes(j).NodeNumber Then
						Return True
					End If
				Next
			Next

			Return False

		End Function

		''' <summary>
		''' Relies on the node list still holding two entries per element, start then end, so odd
		''' indexes are end nodes. When an end node equals the next start node, the end node is
		''' dropped and the start node, which carries the next element's delta, is kept. Example:
		''' elements 10-20 and 20-30 give [10, 20, 20, 30]; index 1 matches index 2 and is removed,
		''' leaving [10, 20, 30].
		''' </summary>
		Friend Sub RemoveDuplicateNodes()

			' Marks are collected first so that every comparison sees the original indexes;
			' removing while scanning would shift them.
			Dim ListOfNodesToBeRemoved As New List(Of Boolean)
			For i As Integer = 0 To Nodes.Count - 1
				ListOfNodesToBeRemoved.Add(False)
			Next

			For i As Integer = 0 To Nodes.Count - 2
				If i Mod 2 = 1 Then
					''NOTE: This nodes will be removed
					If Nodes(i).NodeNumber = Nodes(i + 1).NodeNumber Then
						ListOfNodesToBeRemoved(i) = True
					End If
				End If
			Next

			' Removing from the end keeps the lower marked indexes valid.
			For i As Integer = Nodes.Count - 1 To 0 Step -1
				If ListOfNodesToBeRemoved(i) = True Then
					Nodes.RemoveAt(i)
				End If
			Next

		End Sub

		''' <summary>
		''' Places the group from its first node that is listed in the coordinate block, or from the
		''' origin at its first node when none is found. Expects at least one node, since Nodes(0)
		''' is read unconditionally. Example: nodes 10 (dX 5), 20 (dY 3) and 30, with 20 given at
		''' (100, 0, 0). The delta before 20 is 5 in X, so the start is (95, 0, 0), and the nodes
		''' become (95,0,0), (100,0,0) and (100,3,0).
		''' </summary>
		Friend Sub CalculateJointCoordinates_ReferenceLocationProvided(inIgnoreCoordBlockData As Boolean)


			''Stage 1:  Calculate Reference Location of NodeGroup
			'1a. Find reference node and determine coordinates of the reference node
			Dim ReferenceNodeNumber As Integer = Nodes(0).NodeNumber
			Dim RefX As Double = 0.0F
			Dim RefY As Double = 0.0F
			Dim RefZ As Double = 0.0F

			' With the flag set, the group starts at the origin from its first node. Populate then
			' hands the groups no coordinate block, so every group but the first has no reference
			' and is placed from a linked group in step 2.
			If inIgnoreCoordBlockData = False Then
				For i As Integer = 0 To Nodes.Count - 1

					If m_HeaderBlock_CoordinateData IsNot Nothing Then
						If m_HeaderBlock_CoordinateData.CoordinateData.ContainsKey(Nodes(i).NodeNumber) Then
							ReferenceNodeNumber = Nodes(i).NodeNumber
							RefX = m_HeaderBlock_CoordinateData.CoordinateData(Nodes(i).NodeNumber).X
							RefY = m_HeaderBlock_CoordinateData.CoordinateData(Nodes(i).NodeNumber).Y
							RefZ = m_HeaderBlock_CoordinateData.CoordinateData(Nodes(i).NodeNumber).Z
							Exit For
						End If
					End If
				Next
			End If

			'1b. Calculate delta coordinate between a reference location and the reference node
			Dim deltaZenlelixPlant_X As Double = 0.0F
			Dim deltaZenlelixPlant_Y As Double = 0.0F
			Dim deltaZenlelixPlant_Z As Double = 0.0F

			' Sums the deltas of the nodes that come before the reference node. When the reference
			' is the first node, the sum stays zero.
			For i As Integer = 0 To Nodes.Count - 1
				If Nodes(i).NodeNumber = ReferenceNodeNumber Then
					Exit For
				End If
				deltaZenlelixPlant_X += Nodes(i).dX
				deltaZenlelixPlant_Y += Nodes(i).dY
				deltaZenlelixPlant_Z += Nodes(i).dZ
			Next

			' Steps back from the reference location to where the group's first node must sit.
			Dim CurrentX As Double = RefX - deltaZenlelixPlant_X
			Dim CurrentY As Double = RefY - deltaZenlelixPlant_Y
			Dim CurrentZ As Double = RefZ - deltaZenlelixPlant_Z


			''Stage 2:  Calculate Final Coordinates of All Nodes in a NodeGroup
			For i As Integer = 0 To Nodes.Count - 1
				' Each node is the previous node plus the previous node's delta, which matches
				' start nodes carrying their element's delta.
				If (i > 0) Then
					CurrentX = CurrentX + Nodes(i - 1).dX
					CurrentY = CurrentY + Nodes(i - 1).dY
					CurrentZ = CurrentZ + Nodes(i - 1).dZ
				End If

				Nodes(i).X = CurrentX
				Nodes(i).Y = CurrentY
				Nodes(i).Z = CurrentZ
			Next

		End Sub

		''' <summary>
		''' Places this group from the first of its nodes, in its own order, that also appears in
		''' the linked group. It copies that node's finished coordinates and walks the deltas out
		''' from it, as the reference method does. The linked group must already hold final
		''' coordinates. If no shared node is found, intLocNodeIndex and the location stay zero, so
		''' the group starts at the origin. Example: nodes 20 (dZ 4) and 40, with 20 already at
		''' (100,0,0), give 20 at (100,0,0) and 40 at (100,0,4).
		''' </summary>
		Friend Sub CalculateJointCoordinates_FromLinkedNodeGroup(inLinkedNodeGroup As cNodeGroup)

			''STAGE 1:  Determine Coordinate of reference node
			Dim blnLinkNodeFound As Boolean = False
			Dim intLocNodeIndex As Integer
			Dim dblLocX, dblLocY, dblLocZ As Double

			For i As Integer = 0 To Nodes.Count - 1
				For j As Integer = 0 To inLinkedNodeGroup.Nodes.Count - 1
					If Nodes(i).NodeNumber = inLinkedNodeGroup.Nodes(j).NodeNumber Then
						dblLocX = inLinkedNodeGroup.Nodes(j).X
						dblLocY = inLinkedNodeGroup.Nodes(j).Y
						dblLocZ = inLinkedNodeGroup.Nodes(j).Z
						blnLinkNodeFound = True
						intLocNodeIndex = i
						' Only the inner loop exits here. The flag below ends the outer loop, so
						' the first match in this group's order wins.
						Exit For
					End If
				Next

				If blnLinkNodeFound = True Then
					Exit For
				End If
			Next

			''STAGE 2: Calculate Final Coordinates
			Dim deltaZenlelixPlant_X As Double = 0.0F
			Dim deltaZenlelixPlant_Y As Double = 0.0F
			Dim deltaZenlelixPlant_Z As Double = 0.0F

			'2a. Find Coordinates of reference node
			For i As Integer = 0 To intLocNodeIndex - 1
				deltaZenlelixPlant_X += Nodes(i).dX
				deltaZenlelixPlant_Y += Nodes(i).dY
				deltaZenlelixPlant_Z += Nodes(i).dZ
			Next

			'2b. Find Reference Location of a NodeGroup
			Dim CurrentX As Double = dblLocX - deltaZenlelixPlant_X
			Dim CurrentY As Double = dblLocY - deltaZenlelixPlant_Y
			Dim CurrentZ As Double = dblLocZ - deltaZenlelixPlant_Z

			'2c. Populate Final Coordinates of all of the nodes in a node group
			For i As Integer = 0 To Nodes.Count - 1
				Nodes(i).X = CurrentX
				Nodes(i).Y = CurrentY
				Nodes(i).Z = CurrentZ

				CurrentX += Nodes(i).dX
				CurrentY += Nodes(i).dY
				CurrentZ += Nodes(i).dZ
			Next

		End Sub

		''' <summary>
		''' Places the first node at the offset and every later node at the offset plus its own
		''' delta. Unlike the two methods above, it does not add the deltas up along the group.
		''' </summary>
		Friend Sub CalculateJointCoordinates(inOffsetX As Double, inOffsetY As Double, inOffsetZ As Double)

			Dim CurrentX As Double = inOffsetX
			Dim CurrentY As Double = inOffsetY
			Dim CurrentZ As Double = inOffsetZ

			For i As Integer = 0 To Nodes.Count - 1
				If i > 0 Then
					CurrentX = inOffsetX + Nodes(i).dX
					CurrentY = inOffsetY + Nodes(i).dY
					CurrentZ = inOffsetZ + Nodes(i).dZ
				End If

				Nodes(i).X = CurrentX
				Nodes(i).Y = CurrentY
				Nodes(i).Z = CurrentZ

			Next

		End Sub

		''' <summary>
		''' Text block for the stage reports: the ID, the node numbers, the linked group IDs, then
		''' each node's own report.
		''' </summary>
		Friend Function GetReport() As String
			Dim StringToReturn As String = ""

			StringToReturn &= $"Node Group, Order = {Me.ID}{Environment.NewLine}"
			StringToReturn &= $"    Included Nodes = "
			For i As Integer = 0 To Nodes.Count - 1
				StringToReturn &= Nodes(i).NodeNumber
				If i < Nodes.Count - 1 Then
					StringToReturn &= ", "
				End If
			Next
			StringToReturn &= $"{Environment.NewLine}"

			StringToReturn &= $"    Linked Node Groups = "
			For i As Integer = 0 To ListOfLinkedNodeGroupIDs.Count - 1
				StringToReturn &= ListOfLinkedNodeGroupIDs(i)
				If i < ListOfLinkedNodeGroupIDs.Count - 1 Then
					StringToReturn &= ", "
				End If
			Next
			StringToReturn &= $"{Environment.NewLine}"

			For i As Integer = 0 To Nodes.Count - 1
				StringToReturn &= Nodes(i).GetReport()
			Next

			Return StringToReturn
		End Function

		Public Overrides Function ToString() As String
			Dim StringToReturn As String = String.Format("Node Group = {0}: Nodes ", Me.ID)
			For i As Integer = 0 To Nodes.Count - 1
				StringToReturn &= Nodes(i).NodeNumber
				If i < Nodes.Count - 1 Then
					StringToReturn &= "-"
				End If
			Next

			Return StringToReturn
		End Function

	End Class

	''' <summary>
	''' Owns all groups for one model and the four stage reports. Populate runs the whole pipeline,
	''' and the other methods are steps it calls in a fixed order.
	''' </summary>
	Public Class cNodeGroups
		Public NodeGroups As New List(Of cNodeGroup)

		Public Report1 As String
		Public Report2 As String
		Public Report3 As String
		Public Report4 As String

		''' <summary>
		''' Appends to NodeGroups without clearing it, so it runs once on a fresh instance. Expects
		''' at least one element, since ListOfNodes(0) is read in the grouping loop. When
		''' inIgnoreCoordBlockData is True, the groups get no coordinate block at all, so only the
		''' anchor group has a reference. Ordering must come before placement, because a group
		''' without a reference is placed only from a group earlier in the list.
		''' </summary>
		Public Sub Populate(
			inHeaderBlock_Elements As cC2HeaderBlock_Elements,
			inHeaderBlock_CoordinateData As cC2HeaderBlock_CoordinateData,
			Optional inIgnoreCoordBlockData As Boolean = False)

			Dim ListOfNodes As New List(Of cNode)
			Dim NodeGroupCounter As Integer = 0

			With inHeaderBlock_Elements

				' Each element adds its start node, carrying the element's delta, and its end node
				' with a zero delta, so the list holds two entries per element in element order.
				For i As Integer = 0 To .Elements.Count - 1

					Dim NewNode1 As New cNode(.Elements(i).NodeFromNumber, NodeGroupCounter)
					Dim NewNode2 As New cNode(.Elements(i).NodeToNumber, NodeGroupCounter)

					''NOTE:  Only deltaZenlelixPlant X, Y, Z coordinates are populated initially
					NewNode1.dX = .Elements(i).DeltaX
					NewNode1.dY = .Elements(i).DeltaY
					NewNode1.dZ = .Elements(i).DeltaZ

					''NOTE:   X, Y and Z coordinates are not populated and just initialized to zero
					ListOfNodes.Add(NewNode1)
					ListOfNodes.Add(NewNode2)

					' A new group begins whenever an element's end node differs from the next
					' element's start node. Example: elements 10-20, 20-30 and 40-50 put 10, 20,
					' 20, 30 in group 0 and 40, 50 in group 1.
					If i < .Elements.Count - 1 Then
						If .Elements(i).NodeToNumber <> .Elements(i + 1).NodeFromNumber Then
							''Increase group counter if current element is not linked to a subsequent element
							NodeGroupCounter = NodeGroupCounter + 1
						End If
					End If
				Next

			End With

			''Create NodeGroups
			Dim CoordinateTrackingFlag As Boolean = False
			Dim NodeCounter As Integer = 0
			' Nodes were added in increasing group order, so a single cursor can take each group's
			' nodes as one contiguous run.
			For i As Integer = 0 To NodeGroupCounter
				Dim NewNodeGroup As New cNodeGroup(If(inIgnoreCoordBlockData, Nothing, inHeaderBlock_CoordinateData))


				Do While ListOfNodes(NodeCounter).NodeGroup = i
					''Add node to a node group
					NewNodeGroup.Nodes.Add(ListOfNodes(NodeCounter))
					NodeCounter = NodeCounter + 1

					' Stops at the end of the list so that the While test never indexes past it.
					If NodeCounter > ListOfNodes.Count - 1 Then
						''Exit the loop when NodeCounter is out of range
						Exit Do
					End If
				Loop

				' Checked before duplicates are removed. Removal drops only repeated numbers, so
				' the result does not change.
				If NewNodeGroup.ReferenceCoordinateProvided Then
					CoordinateTrackingFlag = True
				End If

				NodeGroups.Add(NewNodeGroup)
			Next

			' With no coordinates anywhere, the first group becomes the anchor. ID 0 makes its
			' ReferenceCoordinateProvided True, so it is ordered first and placed at the origin.
			If CoordinateTrackingFlag = False AndAlso NodeGroups.Count > 0 Then
				NodeGroups(0).ID = 0
			End If

			''Add to Report1 and create a log
			Report1 = ""
			Report1 &= "[1] INITIAL LIST OF NODE GROUPS" & Environment.NewLine
			Report1 &= Environment.NewLine
			Report1 &= "This report provides a list of nodes defined in the CII file split into node groups." & Environment.NewLine
			Report1 &= "Each node group contains nodes for sequentially connected elements based on the data in the #$_ELEMENTS block." & Environment.NewLine
			Report1 &= "Elements are considered to be connected when end node of one element matches start node of the subsequent element." & Environment.NewLine
			Report1 &= Environment.NewLine
			Report1 &= "Comments:" & Environment.NewLine
			Report1 &= "(1) Only DX, DY and DZ for element start nodes were populated." & Environment.NewLine
			Report1 &= "(2) DX, DY and DZ for element end nodes were initialized to zeros." & Environment.NewLine
			Report1 &= "(3) X, Y and Z coordinates for all nodes were initialized to zeros." & Environment.NewLine
			Report1 &= "(4) Node group orders were initialized to highest possible values." & Environment.NewLine
			Report1 &= Environment.NewLine
			Report1 &= "------" & Environment.NewLine
			Report1 &= Environment.NewLine
			Report1 &= GetReport()

			' Each stage clears the assistant, adds its report and writes it to its own log file
			' in the temp folder.
			cTroubleshootingAssistantSingleton.ClearTroubleshootingAssistant()
			cTroubleshootingAssistantSingleton.TroubleshootingAssistant.C2Import.AddTextToImportLog(Report1, True)
			cTroubleshootingAssistantSingleton.TroubleshootingAssistant.C2Import.WriteReport(System.IO.Path.Combine(System.IO.Path.GetTempPath(), "c2 import 1 - initial list.log"))

			''For each NodeGroup, remove duplicate nodes
			For i As Integer = 0 To NodeGroups.Count - 1
				NodeGroups(i).RemoveDuplicateNodes()
			Next

			''Add to Report2 and create a log
			Report2 = ""
			Report2 &= "[2] LIST OF NODE GROUPS AFTER REMOVING DUPLICATE NODES" & Environment.NewLine
			Report2 &= Environment.NewLine
			Report2 &= "This report is similar to the ""[1] INITIAL LIST OF NODE GROUPS"" report, but duplicate nodes were removed from the node groups." & Environment.NewLine
			Report2 &= "Removing duplicate nodes typically involves keep end node of an element and removing start node of the subsequent element when the two elements are connected." & Environment.NewLine
			Report2 &= Environment.NewLine
			Report2 &= "Comments:" & Environment.NewLine
			Report2 &= "(1) X, Y and Z coordinates for all nodes are still initialized to zeros." & Environment.NewLine
			Report2 &= Environment.NewLine
			Report2 &= "------" & Environment.NewLine
			Report2 &= Environment.NewLine
			Report2 &= GetReport()

			cTroubleshootingAssistantSingleton.ClearTroubleshootingAssistant()
			cTroubleshootingAssistantSingleton.TroubleshootingAssistant.C2Import.AddTextToImportLog(Report2, True)
			cTroubleshootingAssistantSingleton.TroubleshootingAssistant.C2Import.WriteReport(System.IO.Path.Combine(System.IO.Path.GetTempPath(), "c2 import 2 - after removing duplicate nodes.log"))

			''Order node groups - initializes ID of the NodeGroup
			Call OrderNodeGroups()

			''Add to Report3 and create a log
			Report3 = ""
			Report3 &= "[3] LIST OF NODE GROUPS AFTER ORDERING NODE GROUPS" & Environment.NewLine
			Report3 &= Environment.NewLine
			Report3 &= "Node groups are ordered, such that for any group, at least one of its nodes already exists in some previous group." & Environment.NewLine
			Report3 &= Environment.NewLine
			Report3 &= "Comments:" & Environment.NewLine
			Report3 &= "(1) X, Y and Z coordinates for all nodes are still initialized to zeros." & Environment.NewLine
			Report3 &= Environment.NewLine
			Report3 &= "------" & Environment.NewLine
			Report3 &= Environment.NewLine
			Report3 &= GetReport()

			cTroubleshootingAssistantSingleton.ClearTroubleshootingAssistant()
			cTroubleshootingAssistantSingleton.TroubleshootingAssistant.C2Import.AddTextToImportLog(Report3, True)
			cTroubleshootingAssistantSingleton.TroubleshootingAssistant.C2Import.WriteReport(System.IO.Path.Combine(System.IO.Path.GetTempPath(), "c2 import 3 - after ordering node groups.log"))

			''Calculate X, Y and Z coordinates of each node
			Call DetermineFinalNodeCoordinates(inIgnoreCoordBlockData)
			' Runs after ordering so the recorded IDs are the final ones; these lists appear in
			' Report4.
			Call PopulateLinkedNodeGroupIDs()

			''Add to Report4 and create a log
			Report4 = ""
			Report4 &= "[4] LIST OF NODE GROUPS AFTER CALCULATION OF FINAL COORDINATES" & Environment.NewLine
			Report4 &= Environment.NewLine
			Report4 &= "The report list final calculated coordinates for all nodes." & Environment.NewLine
			Report4 &= Environment.NewLine
			Report4 &= "Comments:" & Environment.NewLine
			Report4 &= "(1) X, Y and Z coordinates for all nodes were updated to the actual coordinates." & Environment.NewLine
			Report4 &= Environment.NewLine
			Report4 &= "------" & Environment.NewLine
			Report4 &= Environment.NewLine
			Report4 &= GetReport()

			cTroubleshootingAssistantSingleton.ClearTroubleshootingAssistant()
			cTroubleshootingAssistantSingleton.TroubleshootingAssistant.C2Import.AddTextToImportLog(Report4, True)
			cTroubleshootingAssistantSingleton.TroubleshootingAssistant.C2Import.WriteReport(System.IO.Path.Combine(System.IO.Path.GetTempPath(), "c2 import 4 - after calculation of final coordinates.log"))

		End Sub

		''' <summary>
		''' True when every group's ID equals its index, which after sorting holds only once every
		''' group has an ID from 0 up to the count minus one. A group that is still unordered keeps
		''' Integer.MaxValue and fails the test.
		''' </summary>
		Private Function AreNodeGroupsOrdered() As Boolean
			Dim ReturnValue As Boolean
			ReturnValue = True

			For i As Integer = 0 To NodeGroups.Count - 1
				If NodeGroups(i).ID <> i Then
					ReturnValue = False
					Exit For
				End If
			Next

			Return ReturnValue
		End Function

		''' <summary>
		''' Gives IDs in placement order. Groups with a reference get IDs first, in list order.
		''' After that, the method repeatedly gives the next ID to an unordered group that shares a
		''' node with an already ordered one. When no unordered group links to an ordered one, the
		''' group at the last index gets the next ID so the loop can go on. Example: A has
		''' coordinates, B links only C, and C links only A. A gets 0; the first pass skips B and
		''' gives C 1; the next pass gives B 2.
		''' </summary>
		Private Sub OrderNodeGroups()
			''1.  Populate list of groups that have a valid SEQ
			Dim GroupCounter As Integer = 0
			For i As Integer = 0 To NodeGroups.Count - 1
				If NodeGroups(i).ReferenceCoordinateProvided Then
					NodeGroups(i).ID = GroupCounter
					GroupCounter = GroupCounter + 1
				End If
			Next

			' List.Sort is not stable, so groups still at Integer.MaxValue may swap places among
			' themselves; only assigned IDs keep a fixed order.
			Call NodeGroups.Sort(
				Function(x, y) x.ID.CompareTo(y.ID))

			''2.  Populate ID for each node group
			Do While Me.AreNodeGroupsOrdered() = False
				' After each sort the ordered groups sit at indexes 0 to GroupCounter - 1, so the
				' scan starts at the first unordered one.
				Dim StartingIndex As Integer = GroupCounter
				For i As Integer = StartingIndex To NodeGroups.Count - 1
					If NodeGroups(i).ID = Integer.MaxValue Then
						''This is an non-ordered node group

						Dim NodeGroupGotSeq As Boolean = False
						For j As Integer = 0 To GroupCounter - 1
							''Until started groups are evaluated
							If cNodeGroup.AreNodeGroupsLinked(NodeGroups(i), NodeGroups(j)) Then
								NodeGroups(i).ID = GroupCounter
								GroupCounter = GroupCounter + 1

								NodeGroupGotSeq = True
								' Re-sorting moves the new group into place, and the For is left
								' at once so the scan restarts over the new layout.
								Call NodeGroups.Sort(
									Function(x, y) x.ID.CompareTo(y.ID))

								Exit For
							End If
						Next

						If NodeGroupGotSeq = True Then
							Exit For
						End If

						''if all previous groups do not have a corresponding link
						If i = NodeGroups.Count - 1 Then
							NodeGroups(i).ID = GroupCounter
							GroupCounter = GroupCounter + 1

							NodeGroupGotSeq = True
							Call NodeGroups.Sort(
								Function(x, y) x.ID.CompareTo(y.ID))
						End If
					End If
				Next

			Loop

		End Sub

		''' <summary>
		''' Step 1 places every group from its reference or from the origin. Step 2 replaces that
		''' result for groups without a reference, placing each from the first earlier group it
		''' shares a node with. Because groups are in ID order, that earlier group is already final.
		''' A group with no earlier link keeps its step 1 placement.
		''' </summary>
		Private Sub DetermineFinalNodeCoordinates(Optional inIgnoreCoordBlockData As Boolean = False)
			''1.  Determine the coordinates of all nodes with provided coordinates
			For i As Integer = 0 To NodeGroups.Count - 1
				NodeGroups(i).CalculateJointCoordinates_ReferenceLocationProvided(inIgnoreCoordBlockData)
			Next

			''2. Determine the coordinates of all nodes with no provided coordinates
			For i As Integer = 0 To NodeGroups.Count - 1
				If NodeGroups(i).ReferenceCoordinateProvided = False Then
					For j As Integer = 0 To i - 1

						If cNodeGroup.AreNodeGroupsLinked(NodeGroups(j), NodeGroups(i)) Then
							NodeGroups(i).CalculateJointCoordinates_FromLinkedNodeGroup(NodeGroups(j))
							Exit For
						End If

					Next
				End If
			Next

		End Sub

		''' <summary>
		''' Clears each list first so repeated calls do not add duplicates, then records every other
		''' linked group by ID, so each link shows up in both groups.
		''' </summary>
		Friend Sub PopulateLinkedNodeGroupIDs()

			For i As Integer = 0 To NodeGroups.Count - 1
				NodeGroups(i).ListOfLinkedNodeGroupIDs.Clear()
				For j As Integer = 0 To NodeGroups.Count - 1
					If i <> j Then
						If cNodeGroup.AreNodeGroupsLinked(NodeGroups(i), NodeGroups(j)) Then
							NodeGroups(i).ListOfLinkedNodeGroupIDs.Add(NodeGroups(j).ID)
						End If
					End If
				Next
			Next
		End Sub

		''' <summary>
		''' One block per group, in list order, followed by a blank line.
		''' </summary>
		Friend Function GetReport() As String
			Dim ReturnString As String = ""

			For i As Integer = 0 To NodeGroups.Count - 1
				ReturnString &= NodeGroups(i).GetReport()
				ReturnString &= Environment.NewLine
			Next

			Return ReturnString
		End Function

	End Class
#End Region

#Region "Enumerations and Structures"

	''' <summary>
	''' Chosen from the Control block by VerticalAxisOption; decides the axis mapping in
	''' ConvertCoordinatesFromCIIToZENLELIXPlant.
	''' </summary>
	Protected Enum eVerticalAxisOption As Integer
		YUp = 0
		ZUp = 1
	End Enum

	Protected Enum eMultiLinearForceDeformationCurveOption As Integer
		ResistanceForNegativeDeformation = 0
		ResistanceForPositiveDeformation = 1
		ResistanceForPositiveAndNegativeDeformation = 2
	End Enum

	''' <summary>
	''' Numbered consecutively from 1 to 62, the count the disclaimer gives for support types.
	''' </summary>
	Protected Enum eC2RestraintType As Integer
		ANC = 1
		X = 2
		Y = 3
		Z = 4
		RX = 5
		RY = 6
		RZ = 7
		GUI = 8
		LIM = 9
		XSNB = 10
		YSNB = 11
		ZSNB = 12
		posX = 13
		posY = 14
		posZ = 15
		negX = 16
		negY = 17
		negZ = 18
		posRX = 19
		posRY = 20
		posRZ = 21
		negRX = 22
		negRY = 23
		negRZ = 24
		posLIM = 25
		negLIM = 26
		XROD = 27
		YROD = 28
		ZROD = 29
		posXROD = 30
		posYROD = 31
		posZROD = 32
		negXROD = 33
		negYROD = 34
		negZROD = 35
		X2 = 36
		Y2 = 37
		Z2 = 38
		RX2 = 39
		RY2 = 40
		RZ2 = 41
		posX2 = 42
		posY2 = 43
		posZ2 = 44
		negX2 = 45
		negY2 = 46
		negZ2 = 47
		posRX2 = 48
		posRY2 = 49
		posRZ2 = 50
		negRX2 = 51
		negRY2 = 52
		negRZ2 = 53
		XSPR = 54
		YSPR = 55
		ZSPR = 56
		posXSNB = 57
		posYSNB = 58
		posZSNB = 59
		negXSNB = 60
		negYSNB = 61
		negZSNB = 62
	End Enum

	Protected Enum eC2RestraintPropertyConversionTarget As Integer
		SupportProperty = 0
		LinkProperty = 1
	End Enum

	''' <summary>
	''' Counters that the constructor sets to zero.
	''' </summary>
	Protected Structure sConversionTracking
		Public NumTempteratureLoads As Integer
		Public NumPressureLoads As Integer
		Public NumNodalDisplacementLoads As Integer
		Public NumNodalForceLoads As Integer
		Public NumUniformLoads As Integer
	End Structure

#End Region

#Region "Constants"

#End Region

#Region "Private Members"
	Protected m_FileContents As String
	Protected m_VersionDetermined As Boolean
	Protected m_ModelFactory As cC2ModelFactory
	Protected m_HeaderBlock_Version As cC2HeaderBlock_Version
	Protected m_HeaderBlock_Control As cC2HeaderBlock_Control
	Protected m_HeaderBlock_Elements As cC2HeaderBlock_Elements
	Protected m_HeaderBlock_Bends As cC2HeaderBlock_Bends
	Protected m_HeaderBlock_Rigid As cC2HeaderBlock_Rigid
	Protected m_HeaderBlock_ExpansionJoint As cC2HeaderBlock_ExpansionJoint
	Protected m_HeaderBlock_Restraint As cC2HeaderBlock_Restraint
	Protected m_HeaderBlock_Displacement As cC2HeaderBlock_Displacement
	Protected m_HeaderBlock_ForceMoment As cC2HeaderBlock_ForceMoment
	Protected m_HeaderBlock_Uniform As cC2HeaderBlock_Uniform
	Protected m_HeaderBlock_Wind As cC2HeaderBlock_Wind
	Protected m_HeaderBlock_Offsets As cC2HeaderBlock_Offsets
	Protected m_HeaderBlock_Allowables As cC2HeaderBlock_Allowables
	Protected m_HeaderBlock_SIFTees As cC2HeaderBlock_SIFTees
	Protected m_HeaderBlock_Reducers As cC2HeaderBlock_Reducers
	Protected m_HeaderBlock_Flanges As cC2HeaderBlock_Flanges
	Protected m_HeaderBlock_Equipment As cC2HeaderBlock_Equipment
	Protected m_HeaderBlock_Misc As cC2HeaderBlock_Misc
	Protected m_HeaderBlock_UnitConversionData As cC2HeaderBlock_UnitConversionData
	Protected m_HeaderBlock_CoordinateData As cC2HeaderBlock_CoordinateData
	''' <summary>
	''' Log indexes returned by AddLog, Shared like the fonts below.
	''' </summary>
	Protected Shared m_DisclaimerLogIndex As Integer
	Protected Shared m_ParseLogIndex As Integer
	Protected Shared m_ConvertLogIndex As Integer
	Protected Shared m_SummaryLogIndex As Integer

	Protected m_ImportOptions As cC2ImportOptions

	Protected m_ElementMaterialMap As Dictionary(Of Integer, Integer)
	Protected m_ElementPipePropMap As Dictionary(Of Integer, Integer)
	Protected m_ElementPipePropSetMap As Dictionary(Of Integer, Integer)
	Protected m_ElementReducerPipePropMap As Dictionary(Of Integer, Integer)
	Protected m_ElementReducerPipePropSetMap As Dictionary(Of Integer, Integer)
	Protected m_ElementValvePropMap As Dictionary(Of Integer, Integer)
	Protected m_ElementFlangePropMap As Dictionary(Of Integer, Integer)
	Protected m_ElementExpJointPropMap As Dictionary(Of Integer, Integer)

	Protected m_ElementJointLocs As Dictionary(Of Integer, sPoint3D)
	Protected m_ElementJointGUID As Dictionary(Of Integer, String)

	''' <summary>
	''' For each element index, the list of elements created for it on conversion. A missing or
	''' empty list marks the element as not imported for the display filter. Must be assigned before
	''' the Imported or NotImported filter is used.
	''' </summary>
	Protected m_CIIElementZenleLixPlantElementsMap As Dictionary(Of Integer, List(Of Integer))
	Protected ConversionTracking As sConversionTracking

	''' <summary>
	''' Rebuilt by each GetFinalCIIJointLocations call; holds the groups and the four stage reports.
	''' </summary>
	Public NodeGroups As cNodeGroups

	''' <summary>
	''' Shared so that the Shared GetHeaderBlockContents can use m_HeaderFont and m_MessageFont.
	''' InitializeLogger sets them, so each new instance overwrites them.
	''' </summary>
	Protected Shared m_MasterTitle As cLogManager.eStoredFonts
	Protected Shared m_TitleFont As cLogManager.eStoredFonts
	Protected Shared m_HeaderFont As cLogManager.eStoredFonts
	Protected Shared m_MessageFont As cLogManager.eStoredFonts

#End Region

#Region "Public Shared Properties"
	Public Shared Property WriteReportFlag As Boolean
#End Region

#Region "Private and Friend Methods"
	''' <summary>
	''' Private so that a model can only be created from file text.
	''' </summary>
	Private Sub New()

	End Sub

	''' <summary>
	''' If the version cannot be determined, construction stops early. m_ImportOptions then stays
	''' Nothing, and this instance is not registered as the current model.
	''' </summary>
	Public Sub New(ByVal inFileContents As String, Optional inImportOptions As cC2ImportOptions = Nothing)

		' The templates are loaded before anything that can stop construction, so they are present
		' even when the version check fails.
		HTMLReportTemplateContents = My.Resources.CII_file_HTML_template
		HTMLX3DMarkupTemplateContents = My.Resources.CII_file_X3D_HTML_template

		m_FileContents = inFileContents

		' InitializeLogger clears the log manager and writes the disclaimer, so each new model
		' starts a new set of logs.
		Call InitializeLogger()
		m_ParseLogIndex = cLogManager.LogManager.AddLog("CII Model Parse Log")

		cLogManager.LogManager.AddMessage("CII Model Parsing", eMessageLevel.BasicMessage, m_MasterTitle)
		cLogManager.LogManager.AddBlank()
		cLogManager.LogManager.AddBlank()
		cLogManager.LogManager.AddMessage("Parse File Contents", eMessageLevel.BasicMessage, m_TitleFont)
		cLogManager.LogManager.AddBlank()
		cLogManager.LogManager.AddMessage("Determine Model File Version", eMessageLevel.BasicMessage, m_HeaderFont)
		' GetModelFactory reports success and hands back the version-specific factory through
		' m_ModelFactory, which InitializeHeaderBlocks later uses to create every block.
		m_VersionDetermined = cC2ModelFactory.GetModelFactory(inFileContents, m_ModelFactory, m_MessageFont)
		If m_VersionDetermined = False Then
			cLogManager.LogManager.AddMessage("Unable to determine the CII file version", eMessageLevel.Err, m_MessageFont)
			Exit Sub
		End If
		cLogManager.LogManager.AddBlank()

		ConversionTracking.NumTempteratureLoads = 0
		ConversionTracking.NumPressureLoads = 0
		ConversionTracking.NumNodalDisplacementLoads = 0
		ConversionTracking.NumNodalForceLoads = 0
		ConversionTracking.NumUniformLoads = 0

		' A Nothing argument gets default import options, so ImportOptions is never Nothing once
		' the version check passes.
		m_ImportOptions = inImportOptions

		If m_ImportOptions Is Nothing Then
			m_ImportOptions = New cC2ImportOptions()
		End If

		' Registering the instance makes it the current model for code that reads
		' cC2ModelSingleton.
		cC2ModelSingleton.C2Model = Me

		Me.SuspendGraphicsUpdating = False
	End Sub

	''' <summary>
	''' Maps four stored fonts to title levels, from 14-point bold underlined for the master title
	''' down to 8.25-point regular for messages. It then opens the Disclaimer log before the
	''' constructor adds the parse log.
	''' </summary>
	Protected Sub InitializeLogger()

		cLogManager.LogManager.ClearLogs(True)

		m_MasterTitle = cLogManager.eStoredFonts.UserFont4
		Dim FontFormat As New sMessageFormat(sMessageFormat.eFontType.MicrosoftSansSerif, 14.0F, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline, Nothing, Nothing)
		cLogManager.LogManager.SetFont(m_MasterTitle, FontFormat)

		m_TitleFont = cLogManager.eStoredFonts.UserFont3
		FontFormat = New sMessageFormat(sMessageFormat.eFontType.MicrosoftSansSerif, 12.0F, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline, Nothing, Nothing)
		cLogManager.LogManager.SetFont(m_TitleFont, FontFormat)

		m_HeaderFont = cLogManager.eStoredFonts.UserFont2
		FontFormat = New sMessageFormat(sMessageFormat.eFontType.MicrosoftSansSerif, 10.0F, System.Drawing.FontStyle.Underline, Nothing, Nothing)
		cLogManager.LogManager.SetFont(m_HeaderFont, FontFormat)

		m_MessageFont = cLogManager.eStoredFonts.UserFont1
		FontFormat = New sMessageFormat(sMessageFormat.eFontType.MicrosoftSansSerif, 8.25F, System.Drawing.FontStyle.Regular, Nothing, Nothing)
		cLogManager.LogManager.SetFont(m_MessageFont, FontFormat)

		m_DisclaimerLogIndex = cLogManager.LogManager.AddLog("Disclaimer")
		cLogManager.LogManager.AddMessage("Disclaimer", eMessageLevel.BasicMessage, m_MasterTitle)
		cLogManager.LogManager.AddBlank()

		Dim Disclaimer As String = ""
		Disclaimer &= "CII Neutral File Import currently supports the conversion of the following data" & Environment.NewLine
		Disclaimer &= "for v10, v11 and v12 of the CII Neutral File:" & Environment.NewLine
		Disclaimer &= Environment.NewLine
		Disclaimer &= "- Material Information" & Environment.NewLine
		Disclaimer &= "- Pipe Sections" & Environment.NewLine
		Disclaimer &= "- Pipe Property Sets" & Environment.NewLine
		Disclaimer &= "- Model Geometry, including Bends, Tees, Reducers, Flanges, Valves and Supports" & Environment.NewLine
		Disclaimer &= "  (Support skew is not imported. Supports connected to nodes are modeled as grounded supports.)" & Environment.NewLine
		Disclaimer &= "- Support Properties for all 62 types of Supports" & Environment.NewLine
		Disclaimer &= "- Temperature Loads Applied to Pipe Elements" & Environment.NewLine
		Disclaimer &= "- Pressure Loads Applied to Pipe Elements" & Environment.NewLine
		Disclaimer &= "- Nodal Displacement Loads" & Environment.NewLine
		Disclaimer &= "- Nodal Force/Moment Loads" & Environment.NewLine
		Disclaimer &= "- Uniform Loads" & Environment.NewLine
		Disclaimer &= "- Reducers" & Environment.NewLine
		Disclaimer &= "- Flanges" & Environment.NewLine
		Disclaimer &= "- Valves" & Environment.NewLine
		Disclaimer &= Environment.NewLine
		Disclaimer &= "All other information is currently ignored, including:" & Environment.NewLine
		Disclaimer &= Environment.NewLine
		Disclaimer &= "- Wind Loads (#$ WIND block)" & Environment.NewLine
		Disclaimer &= "- Allowable stresses (#$ ALLOWBLS block)" & Environment.NewLine
		Disclaimer &= "- Data from #$ EQUIPMNT block (no equivalent in ZenleLixPlant)" & Environment.NewLine
		Disclaimer &= "- Data from #$ MISCEL_1 block (no equivalent in ZenleLixPlant)" & Environment.NewLine
		Disclaimer &= Environment.NewLine
		Disclaimer &= "Please review the informational, warning and error messages in the import log" & Environment.NewLine
		Disclaimer &= "below and make any necessary corrections to the imported model." & Environment.NewLine
		cLogManager.LogManager.AddMessage(Disclaimer, eMessageLevel.BasicMessage, m_MessageFont)

		cLogManager.LogManager.AddBlank()
		cLogManager.LogManager.AddBlank()

	End Sub

	Public Property HeaderBlock_Version() As cC2HeaderBlock_Version
		Get
			Return m_HeaderBlock_Version
		End Get
		Set(ByVal Value As cC2HeaderBlock_Version)
			m_HeaderBlock_Version = Value
		End Set
	End Property

	Public Property HeaderBlock_Control() As cC2HeaderBlock_Control
		Get
			Return m_HeaderBlock_Control
		End Get
		Set(ByVal Value As cC2HeaderBlock_Control)
			m_HeaderBlock_Control = Value
		End Set
	End Property

	Public Property HeaderBlock_Elements() As cC2HeaderBlock_Elements
		Get
			Return m_HeaderBlock_Elements
		End Get
		Set(ByVal Value As cC2HeaderBlock_Elements)
			m_HeaderBlock_Elements = Value
		End Set
	End Property

	Public Property HeaderBlock_Bends() As cC2HeaderBlock_Bends
		Get
			Return m_HeaderBlock_Bends
		End Get
		Set(ByVal Value As cC2HeaderBlock_Bends)
			m_HeaderBlock_Bends = Value
		End Set
	End Property

	Public Property HeaderBlock_Rigid() As cC2HeaderBlock_Rigid
		Get
			Return m_HeaderBlock_Rigid
		End Get
		Set(ByVal Value As cC2HeaderBlock_Rigid)
			m_HeaderBlock_Rigid = Value
		End Set
	End Property

	Public Property HeaderBlock_ExpansionJoint() As cC2HeaderBlock_ExpansionJoint
		Get
			Return m_HeaderBlock_ExpansionJoint
		End Get
		Set(ByVal Value As cC2HeaderBlock_ExpansionJoint)
			m_HeaderBlock_ExpansionJoint = Value
		End Set
	End Property

	Public Property HeaderBlock_Restraint() As cC2HeaderBlock_Restraint
		Get
			Return m_HeaderBlock_Restraint
		End Get
		Set(ByVal Value As cC2HeaderBlock_Restraint)
			m_HeaderBlock_Restraint = Value
		End Set
	End Property

	Public Property HeaderBlock_Displacement() As cC2HeaderBlock_Displacement
		Get
			Return m_HeaderBlock_Displacement
		End Get
		Set(ByVal Value As cC2HeaderBlock_Displacement)
			m_HeaderBlock_Displacement = Value
		End Set
	End Property

	Public Property HeaderBlock_ForceMoment() As cC2HeaderBlock_ForceMoment
		Get
			Return m_HeaderBlock_ForceMoment
		End Get
		Set(ByVal Value As cC2HeaderBlock_ForceMoment)
			m_HeaderBlock_ForceMoment = Value
		End Set
	End Property

	Public Property HeaderBlock_Uniform() As cC2HeaderBlock_Uniform
		Get
			Return m_HeaderBlock_Uniform
		End Get
		Set(ByVal Value As cC2HeaderBlock_Uniform)
			m_HeaderBlock_Uniform = Value
		End Set
	End Property

	Public Property HeaderBlock_Wind() As cC2HeaderBlock_Wind
		Get
			Return m_HeaderBlock_Wind
		End Get
		Set(ByVal Value As cC2HeaderBlock_Wind)
			m_HeaderBlock_Wind = Value
		End Set
	End Property

	Public Property HeaderBlock_Offsets() As cC2HeaderBlock_Offsets
		Get
			Return m_HeaderBlock_Offsets
		End Get
		Set(ByVal Value As cC2HeaderBlock_Offsets)
			m_HeaderBlock_Offsets = Value
		End Set
	End Property

	Public Property HeaderBlock_Allowables() As cC2HeaderBlock_Allowables
		Get
			Return m_HeaderBlock_Allowables
		End Get
		Set(ByVal Value As cC2HeaderBlock_Allowables)
			m_HeaderBlock_Allowables = Value
		End Set
	End Property

	Public Property HeaderBlock_SIFTees() As cC2HeaderBlock_SIFTees
		Get
			Return m_HeaderBlock_SIFTees
		End Get
		Set(ByVal Value As cC2HeaderBlock_SIFTees)
			m_HeaderBlock_SIFTees = Value
		End Set
	End Property

	Public Property HeaderBlock_Reducers() As cC2HeaderBlock_Reducers
		Get
			Return m_HeaderBlock_Reducers
		End Get
		Set(ByVal Value As cC2HeaderBlock_Reducers)
			m_HeaderBlock_Reducers = Value
		End Set
	End Property

	Public Property HeaderBlock_Flanges() As cC2HeaderBlock_Flanges
		Get
			Return m_HeaderBlock_Flanges
		End Get
		Set(ByVal Value As cC2HeaderBlock_Flanges)
			m_HeaderBlock_Flanges = Value
		End Set
	End Property

	Public Property HeaderBlock_Equipment() As cC2HeaderBlock_Equipment
		Get
			Return m_HeaderBlock_Equipment
		End Get
		Set(ByVal Value As cC2HeaderBlock_Equipment)
			m_HeaderBlock_Equipment = Value
		End Set
	End Property

	Public Property HeaderBlock_Misc() As cC2HeaderBlock_Misc
		Get
			Return m_HeaderBlock_Misc
		End Get
		Set(ByVal Value As cC2HeaderBlock_Misc)
			m_HeaderBlock_Misc = Value
		End Set
	End Property

	Public Property HeaderBlock_UnitConversionData() As cC2HeaderBlock_UnitConversionData
		Get
			Return m_HeaderBlock_UnitConversionData
		End Get
		Set(ByVal Value As cC2HeaderBlock_UnitConversionData)
			m_HeaderBlock_UnitConversionData = Value
		End Set
	End Property

	Public Property HeaderBlock_CoordinateData() As cC2HeaderBlock_CoordinateData
		Get
			Return m_HeaderBlock_CoordinateData
		End Get
		Set(ByVal Value As cC2HeaderBlock_CoordinateData)
			m_HeaderBlock_CoordinateData = Value
		End Set
	End Property

	Public Property ImportOptions As cC2ImportOptions
		Get
			Return m_ImportOptions
		End Get
		Set(value As cC2ImportOptions)
			m_ImportOptions = value
		End Set
	End Property

	Public ReadOnly Property VersionDetermined As Boolean
		Get
			Return m_VersionDetermined
		End Get
	End Property

	''' <summary>
	''' Reads the Control block, so it works only after InitializeHeaderBlocks; 0 means Y up and any
	''' other value means Z up.
	''' </summary>
	Protected ReadOnly Property VerticalAxisOption As eVerticalAxisOption
		Get
			If m_HeaderBlock_Control.VerticalAxisIndicator = 0 Then		'Y Up
				Return eVerticalAxisOption.YUp
			Else						'Z Up
				Return eVerticalAxisOption.ZUp
			End If
		End Get
	End Property

	''' <summary>
	''' This factor and the following unit factors read the Units block, which
	''' InitializeHeaderBlocks requires, so they are valid only after a successful parse. Here the
	''' file's factor is multiplied by π/180; a factor of 1 gives about 0.017453.
	''' </summary>
	Protected ReadOnly Property FactRotationalStiffness As Double
		Get
			Return m_HeaderBlock_UnitConversionData.UnitsData.Conversion_RotationalStiffness * System.Math.PI / 180.0F
		End Get
	End Property

	''' <summary>
	''' Fixed at 180/π, about 57.2958, whatever the file's units are.
	''' </summary>
	Protected ReadOnly Property FactRotation As Double
		Get
			Return 180.0F / System.Math.PI
		End Get
	End Property

	Protected ReadOnly Property FactLength As Double
		Get
			Return m_HeaderBlock_UnitConversionData.UnitsData.Conversion_Length
		End Get
	End Property

	Protected ReadOnly Property FactForce As Double
		Get
			Return m_HeaderBlock_UnitConversionData.UnitsData.Conversion_Force
		End Get
	End Property

	Protected ReadOnly Property FactUniformLoad As Double
		Get
			Return m_HeaderBlock_UnitConversionData.UnitsData.Conversion_UniformLoad
		End Get
	End Property

	Protected ReadOnly Property FactMoment As Double
		Get
			Return m_HeaderBlock_UnitConversionData.UnitsData.Conversion_MomentInput
		End Get
	End Property

	Protected ReadOnly Property FactTranslationalStiffness As Double
		Get
			Return m_HeaderBlock_UnitConversionData.UnitsData.Conversion_TranslationalStiffness
		End Get
	End Property

	Protected ReadOnly Property FactPressure As Double
		Get
			Return m_HeaderBlock_UnitConversionData.UnitsData.Conversion_Pressure
		End Get
	End Property

	''' <summary>
	''' Weights use the force factor.
	''' </summary>
	Protected ReadOnly Property FactWeight As Double
		Get
			Return m_HeaderBlock_UnitConversionData.UnitsData.Conversion_Force
		End Get
	End Property

	Public Property CIIElementZenleLixPlantElementsMap As Dictionary(Of Integer, List(Of Integer))
		Get
			Return m_CIIElementZenleLixPlantElementsMap
		End Get
		Set(value As Dictionary(Of Integer, List(Of Integer)))
			m_CIIElementZenleLixPlantElementsMap = value
		End Set
	End Property

	''' <summary>
	''' Runs the import in order: split the text into blocks, create them, parse them, then compute
	''' the joint locations. Returns False when the version is unknown, a required block is missing
	''' or a block fails to parse. Any exception, such as one from a repeated block title, is caught
	''' and also yields False.
	''' </summary>
	Public Function ParseC2Model() As Boolean
		Dim OperationStatus As Boolean = False

		Try
			' Without a factory no block can be created, so parsing stops at once.
			If m_VersionDetermined = False Then
				Return False
			End If

			''Get header block contents
			Dim HeaderBlockContents As Dictionary(Of String, cHeaderBlockGenerationData) = GetHeaderBlockContents(m_FileContents)

			''Initialize header blocks
			OperationStatus = InitializeHeaderBlocks(HeaderBlockContents)
			If OperationStatus = False Then
				Return False
			End If

			''Parse header blocks
			OperationStatus = ParseHeaderBlocks()
			If OperationStatus = False Then
				Return False
			End If

			' Recreated on each parse; GetFinalCIIJointLocations also rebuilds NodeGroups, so a
			' second parse replaces both.
			FinalCIIJointLocations = New Dictionary(Of Integer, sPoint3D)
			Call GetFinalCIIJointLocations(FinalCIIJointLocations)

			cLogManager.LogManager.AddBlank()

		Catch ex As Exception
			OperationStatus = False
		End Try

		Return OperationStatus

	End Function

	''' <summary>
	''' Returns each block's title mapped to its body. The body is kept both as one string, with the
	''' first two characters of each line cut off, and as the list of unchanged lines. Lines before
	''' the first title are dropped, and a title that appears twice makes Dictionary.Add throw.
	''' </summary>
	Protected Shared Function GetHeaderBlockContents(inFileContents As String) As Dictionary(Of String, cHeaderBlockGenerationData)
		Dim BlockContents As New Dictionary(Of String, cHeaderBlockGenerationData)

		cLogManager.LogManager.AddMessage("Read CII File", eMessageLevel.BasicMessage, m_HeaderFont)

		''NOTE:  "inFileContents" may include "Environment.NewLine"
		''NOTE:   RegEx might not work because there is no guarantee that Environment.NewLine is "vbCrLf", "vbLf" or "vbCr" (depends on OS)
		Dim EnvironmentNewLine_CarriageReturnLineFeed As String = vbCrLf
		Dim EnvironmentNewLine_CarriageReturn As String = vbCr
		Dim EnvironmentNewLine_LineFeed As String = vbLf

		Dim NewFileContents As String = inFileContents

		' CRLF is tested first because a CRLF file also contains CR and LF, and replacing either
		' alone would leave stray characters. Only the first style found is replaced, so in a file
		' that mixes styles the others stay.
		If inFileContents.Contains(EnvironmentNewLine_CarriageReturnLineFeed) Then
			''Replace CHR(13) & CHR(10) with Environment.NewLine
			NewFileContents = inFileContents.Replace(EnvironmentNewLine_CarriageReturnLineFeed, System.Environment.NewLine)

		ElseIf inFileContents.Contains(EnvironmentNewLine_CarriageReturn) Then
			''Replace CHR(13) with Environment.NewLine
			NewFileContents = inFileContents.Replace(EnvironmentNewLine_CarriageReturn, System.Environment.NewLine)

		ElseIf inFileContents.Contains(EnvironmentNewLine_LineFeed) Then
			''Replace CHR(10) with Environment.NewLine
			NewFileContents = inFileContents.Replace(EnvironmentNewLine_LineFeed, System.Environment.NewLine)

		End If

		Dim arrSplitString() As String = NewFileContents.Split(New String() {Environment.NewLine}, StringSplitOptions.None)
		Dim ListOfLines As List(Of String) = arrSplitString.ToList

		Dim FlagFirstHeaderBlockFound As Boolean = False
		Dim HeaderBlockTitle As String = ""
		Dim HeaderBlockLines As String = ""
		Dim HeaderBlockLinesList As New List(Of String)
		For i As Integer = 0 To ListOfLines.Count - 1
			''Detection of A New Header Block
			Dim RegexPattern As String = "#\$\s([^\s]+)\s*"
			Dim m As Match = System.Text.RegularExpressions.Regex.Match(ListOfLines.Item(i), RegexPattern)

			If m.Success Then

				' A new title closes the block being collected; that block is stored before the
				' buffers are reset.
				If FlagFirstHeaderBlockFound = True Then
					''Initialize HeaderBlocks and read header block data
					BlockContents.Add(HeaderBlockTitle, New cHeaderBlockGenerationData(HeaderBlockLines, HeaderBlockLinesList))

					''Prepare for processing of a new Header Block
					FlagFirstHeaderBlockFound = True

					HeaderBlockTitle = m.Groups(1).Value
					HeaderBlockLines = ""
					HeaderBlockLinesList = New List(Of String)

				Else
					''NOTE:  This will only be run once once the first header block is found

					''Prepare for processing of a new Header Block
					FlagFirstHeaderBlockFound = True

					' On the first title, any lines gathered so far belong to no block and are
					' discarded by this reset.
					HeaderBlockTitle = m.Groups(1).Value
					HeaderBlockLines = ""
					HeaderBlockLinesList = New List(Of String)

				End If

			Else
				' For the joined text, the first two characters of each line are cut off, and
				' lines of two characters or fewer are kept whole. Lines are joined with no
				' separator, so "  1.5" adds "1.5".
				If ListOfLines(i).Length > 2 Then
					HeaderBlockLines &= ListOfLines.Item(i).Substring(2)
				Else
					HeaderBlockLines &= ListOfLines.Item(i)
				End If

				HeaderBlockLinesList.Add(ListOfLines.Item(i))
			End If
		Next

		' With no title at all the dictionary stays empty, and InitializeHeaderBlocks then fails
		' on the missing CONTROL block.
		If HeaderBlockTitle <> "" Then
			''NOTE:  This adds the last, unprocessed header block
			BlockContents.Add(HeaderBlockTitle, New cHeaderBlockGenerationData(HeaderBlockLines, HeaderBlockLinesList))
		End If

		cLogManager.LogManager.AddMessage("Success", eMessageLevel.Info, m_MessageFont)
		cLogManager.LogManager.AddBlank()

		Return BlockContents

	End Function

	''' <summary>
	''' Creates block objects from their raw text through the version's factory; nothing is parsed
	''' yet. CONTROL, VERSION, ELEMENTS and UNITS are required: a missing one logs an error and
	''' returns False, and blocks created before it stay assigned. Any other block may be absent;
	''' its absence is logged at error level (the optional coordinate block at info level), the
	''' method goes on, and the field stays Nothing.
	''' </summary>
	Protected Function InitializeHeaderBlocks(inHeaderBlockContents As Dictionary(Of String, cHeaderBlockGenerationData)) As Boolean
		Dim HeaderBlockFactory As cC2ModelFactory = m_ModelFactory

		cLogManager.LogManager.AddMessage("Initialize Header Blocks", eMessageLevel.BasicMessage, m_HeaderFont)

		' Keys must match the block titles exactly as read from the file, such as "SIF&TEES".
		If inHeaderBlockContents.ContainsKey("CONTROL") Then
			cLogManager.LogManager.AddMessage("Control block found...", eMessageLevel.Info, m_MessageFont)
			m_HeaderBlock_Control = HeaderBlockFactory.CreateHeaderBlock_Control(inHeaderBlockContents.Item("CONTROL"))
		Else
			cLogManager.LogManager.AddMessage("No Control block found.", eMessageLevel.Err, m_MessageFont)
			Return (False)
		End If

		If inHeaderBlockContents.ContainsKey("VERSION") Then
			cLogManager.LogManager.AddMessage("Version block found...", eMessageLevel.Info, m_MessageFont)
			m_HeaderBlock_Version = HeaderBlockFactory.CreateHeaderBlock_Version(inHeaderBlockContents.Item("VERSION"))
		Else
			cLogManager.LogManager.AddMessage("No Version block found.", eMessageLevel.Err, m_MessageFont)
			Return (False)
		End If

		If inHeaderBlockContents.ContainsKey("ELEMENTS") Then
			cLogManager.LogManager.AddMessage("Elements block found...", eMessageLevel.Info, m_MessageFont)
			m_HeaderBlock_Elements = HeaderBlockFactory.CreateHeaderBlock_Elements(inHeaderBlockContents.Item("ELEMENTS"))
		Else
			cLogManager.LogManager.AddMessage("No Elements block found.", eMessageLevel.Err, m_MessageFont)
			Return (False)
		End If

		If inHeaderBlockContents.ContainsKey("BEND") Then
			cLogManager.LogManager.AddMessage("Bends block found...", eMessageLevel.Info, m_MessageFont)
			m_HeaderBlock_Bends = HeaderBlockFactory.CreateHeaderBlock_Bends(inHeaderBlockContents.Item("BEND"))
		Else
			cLogManager.LogManager.AddMessage("No Bends block found.", eMessageLevel.Err, m_MessageFont)
		End If

		If inHeaderBlockContents.ContainsKey("RIGID") Then
			cLogManager.LogManager.AddMessage("Rigid block found...", eMessageLevel.Info, m_MessageFont)
			m_HeaderBlock_Rigid = HeaderBlockFactory.CreateHeaderBlock_Rigid(inHeaderBlockContents.Item("RIGID"))
		Else
			cLogManager.LogManager.AddMessage("No Rigid block found.", eMessageLevel.Err, m_MessageFont)
		End If

		If inHeaderBlockContents.ContainsKey("EXPJT") Then
			cLogManager.LogManager.AddMessage("Expansion Joint block found...", eMessageLevel.Info, m_MessageFont)
			m_HeaderBlock_ExpansionJoint = HeaderBlockFactory.CreateHeaderBlock_ExpansionJoint(inHeaderBlockContents.Item("EXPJT"))
		Else
			cLogManager.LogManager.AddMessage("No Expansion Joint block found.", eMessageLevel.Err, m_MessageFont)
		End If

		If inHeaderBlockContents.ContainsKey("RESTRANT") Then
			cLogManager.LogManager.AddMessage("Restraint block found...", eMessageLevel.Info, m_MessageFont)
			m_HeaderBlock_Restraint = HeaderBlockFactory.CreateHeaderBlock_Restraint(inHeaderBlockContents.Item("RESTRANT"))
		Else
			cLogManager.LogManager.AddMessage("No Restraint block found.", eMessageLevel.Err, m_MessageFont)
		End If

		If inHeaderBlockContents.ContainsKey("DISPLMNT") Then
			cLogManager.LogManager.AddMessage("Displacement block found...", eMessageLevel.Info, m_MessageFont)
			m_HeaderBlock_Displacement = HeaderBlockFactory.CreateHeaderBlock_Displacement(inHeaderBlockContents.Item("DISPLMNT"))
		Else
			cLogManager.LogManager.AddMessage("No Displacement block found.", eMessageLevel.Err, m_MessageFont)
		End If

		If inHeaderBlockContents.ContainsKey("FORCMNT") Then
			cLogManager.LogManager.AddMessage("Force/Moment block found...", eMessageLevel.Info, m_MessageFont)
			m_HeaderBlock_ForceMoment = HeaderBlockFactory.CreateHeaderBlock_ForceMoment(inHeaderBlockContents.Item("FORCMNT"))
		Else
			cLogManager.LogManager.AddMessage("No Force/Moment block found.", eMessageLevel.Err, m_MessageFont)
		End If

		If inHeaderBlockContents.ContainsKey("UNIFORM") Then
			cLogManager.LogManager.AddMessage("Uniform block found...", eMessageLevel.Info, m_MessageFont)
			m_HeaderBlock_Uniform = HeaderBlockFactory.CreateHeaderBlock_Uniform(inHeaderBlockContents.Item("UNIFORM"))
		Else
			cLogManager.LogManager.AddMessage("No Uniform block found.", eMessageLevel.Err, m_MessageFont)
		End If

		If inHeaderBlockContents.ContainsKey("WIND") Then
			cLogManager.LogManager.AddMessage("Wind block found...", eMessageLevel.Info, m_MessageFont)
			m_HeaderBlock_Wind = HeaderBlockFactory.CreateHeaderBlock_Wind(inHeaderBlockContents.Item("WIND"))
		Else
			cLogManager.LogManager.AddMessage("No Wind block found.", eMessageLevel.Err, m_MessageFont)
		End If

		If inHeaderBlockContents.ContainsKey("OFFSETS") Then
			cLogManager.LogManager.AddMessage("Offsets block found...", eMessageLevel.Info, m_MessageFont)
			m_HeaderBlock_Offsets = HeaderBlockFactory.CreateHeaderBlock_Offsets(inHeaderBlockContents.Item("OFFSETS"))
		Else
			cLogManager.LogManager.AddMessage("No Offsets block found.", eMessageLevel.Err, m_MessageFont)
		End If

		If inHeaderBlockContents.ContainsKey("ALLOWBLS") Then
			cLogManager.LogManager.AddMessage("Allowables block found...", eMessageLevel.Info, m_MessageFont)
			m_HeaderBlock_Allowables = HeaderBlockFactory.CreateHeaderBlock_Allowables(inHeaderBlockContents.Item("ALLOWBLS"))
		Else
			cLogManager.LogManager.AddMessage("No Allowables block found.", eMessageLevel.Err, m_MessageFont)
		End If

		If inHeaderBlockContents.ContainsKey("SIF&TEES") Then
			cLogManager.LogManager.AddMessage("SIF & Tees block found...", eMessageLevel.Info, m_MessageFont)
			m_HeaderBlock_SIFTees = HeaderBlockFactory.CreateHeaderBlock_SIFTees(inHeaderBlockContents.Item("SIF&TEES"))
		Else
			cLogManager.LogManager.AddMessage("No SIF & Tees block found.", eMessageLevel.Err, m_MessageFont)
		End If

		If inHeaderBlockContents.ContainsKey("REDUCERS") Then
			cLogManager.LogManager.AddMessage("Reducers block found...", eMessageLevel.Info, m_MessageFont)
			m_HeaderBlock_Reducers = HeaderBlockFactory.CreateHeaderBlock_Reducers(inHeaderBlockContents.Item("REDUCERS"))
		Else
			cLogManager.LogManager.AddMessage("No Reducers block found.", eMessageLevel.Err, m_MessageFont)
		End If

		If inHeaderBlockContents.ContainsKey("FLANGES") Then
			cLogManager.LogManager.AddMessage("Flanges block found...", eMessageLevel.Info, m_MessageFont)
			m_HeaderBlock_Flanges = HeaderBlockFactory.CreateHeaderBlock_Flanges(inHeaderBlockContents.Item("FLANGES"))
		Else
			cLogManager.LogManager.AddMessage("No Flanges block found.", eMessageLevel.Err, m_MessageFont)
		End If

		If inHeaderBlockContents.ContainsKey("EQUIPMNT") Then
			cLogManager.LogManager.AddMessage("Equipment block found...", eMessageLevel.Info, m_MessageFont)
			m_HeaderBlock_Equipment = HeaderBlockFactory.CreateHeaderBlock_Equipment(inHeaderBlockContents.Item("EQUIPMNT"))
		Else
			cLogManager.LogManager.AddMessage("No Equipment block found.", eMessageLevel.Err, m_MessageFont)
		End If

		If inHeaderBlockContents.ContainsKey("MISCEL_1") Then
			cLogManager.LogManager.AddMessage("Misc block found...", eMessageLevel.Info, m_MessageFont)
			m_HeaderBlock_Misc = HeaderBlockFactory.CreateHeaderBlock_Misc(inHeaderBlockContents.Item("MISCEL_1"))
		Else
			cLogManager.LogManager.AddMessage("No Misc block found.", eMessageLevel.Err, m_MessageFont)
		End If

		If inHeaderBlockContents.ContainsKey("UNITS") Then
			cLogManager.LogManager.AddMessage("Unit Conversion block found...", eMessageLevel.Info, m_MessageFont)
			m_HeaderBlock_UnitConversionData = HeaderBlockFactory.CreateHeaderBlock_UnitConversionData(inHeaderBlockContents.Item("UNITS"))
		Else
			cLogManager.LogManager.AddMessage("No Unit Conversion block found.", eMessageLevel.Err, m_MessageFont)
			Return (False)
		End If

		''optional block
		If inHeaderBlockContents.ContainsKey("COORDS") Then
			cLogManager.LogManager.AddMessage("Nodal Coordinate Data block found...", eMessageLevel.Info, m_MessageFont)
			m_HeaderBlock_CoordinateData = HeaderBlockFactory.CreateHeaderBlock_CoordinateData(inHeaderBlockContents.Item("COORDS"))
		Else
			cLogManager.LogManager.AddMessage("Optional Nodal Coordinate Data block Not found...", eMessageLevel.Info, m_MessageFont)
		End If

		cLogManager.LogManager.AddBlank()
		cLogManager.LogManager.AddMessage("Success", eMessageLevel.Info, m_MessageFont)
		cLogManager.LogManager.AddBlank()
		' Only the local reference is cleared; m_ModelFactory still holds the factory.
		HeaderBlockFactory = Nothing

		Return (True)
	End Function

	''' <summary>
	''' Parses each created block in a fixed order and skips absent ones. The first block that fails
	''' stops the run and returns False, leaving later blocks unparsed.
	''' </summary>
	Protected Function ParseHeaderBlocks() As Boolean
		cLogManager.LogManager.AddBlank()
		cLogManager.LogManager.AddMessage("Parse Header Blocks", eMessageLevel.BasicMessage, m_TitleFont)

		If Not m_HeaderBlock_Version Is Nothing Then
			cLogManager.LogManager.AddMessage("Version", eMessageLevel.BasicMessage, m_HeaderFont)
			If m_HeaderBlock_Version.ParseHeaderBlockContents(True, m_MessageFont) = False Then
				Return (False)
			End If
		End If

		cLogManager.LogManager.AddBlank()
		If Not m_HeaderBlock_Control Is Nothing Then
			cLogManager.LogManager.AddMessage("Control", eMessageLevel.BasicMessage, m_HeaderFont)
			If m_HeaderBlock_Control.ParseHeaderBlockContents(True, m_MessageFont) = False Then
				Return (False)
			End If
		End If

		cLogManager.LogManager.AddBlank()
		If Not m_HeaderBlock_Elements Is Nothing Then
			cLogManager.LogManager.AddMessage("Elements", eMessageLevel.BasicMessage, m_HeaderFont)
			If m_HeaderBlock_Elements.ParseHeaderBlockContents(True, m_MessageFont) = False Then
				Return (False)
			End If
		End If

		cLogManager.LogManager.AddBlank()
		If Not m_HeaderBlock_Bends Is Nothing Then
			cLogManager.LogManager.AddMessage("Bends", eMessageLevel.BasicMessage, m_HeaderFont)
			If m_HeaderBlock_Bends.ParseHeaderBlockContents(True, m_MessageFont) = False Then
				Return (False)
			End If
		End If

		cLogManager.LogManager.AddBlank()
		If Not m_HeaderBlock_Rigid Is Nothing Then
			cLogManager.LogManager.AddMessage("Rigid", eMessageLevel.BasicMessage, m_HeaderFont)
			If m_HeaderBlock_Rigid.ParseHeaderBlockContents(True, m_MessageFont) = False Then
				Return (False)
			End If
		End If

		cLogManager.LogManager.AddBlank()
		If Not m_HeaderBlock_ExpansionJoint Is Nothing Then
			cLogManager.LogManager.AddMessage("Expansion Joint", eMessageLevel.BasicMessage, m_HeaderFont)
			If m_HeaderBlock_ExpansionJoint.ParseHeaderBlockContents(True, m_MessageFont) = False Then
				Return (False)
			End If
		End If

		cLogManager.LogManager.AddBlank()
		If Not m_HeaderBlock_Restraint Is Nothing Then
			cLogManager.LogManager.AddMessage("Restraint", eMessageLevel.BasicMessage, m_HeaderFont)
			If m_HeaderBlock_Restraint.ParseHeaderBlockContents(True, m_MessageFont) = False Then
				Return (False)
			End If
		End If

		cLogManager.LogManager.AddBlank()
		If Not m_HeaderBlock_Displacement Is Nothing Then
			cLogManager.LogManager.AddMessage("Displacement", eMessageLevel.BasicMessage, m_HeaderFont)
			If m_HeaderBlock_Displacement.ParseHeaderBlockContents(True, m_MessageFont) = False Then
				Return (False)
			End If
		End If

		cLogManager.LogManager.AddBlank()
		If Not m_HeaderBlock_ForceMoment Is Nothing Then
			cLogManager.LogManager.AddMessage("Force/Moment", eMessageLevel.BasicMessage, m_HeaderFont)
			If m_HeaderBlock_ForceMoment.ParseHeaderBlockContents(True, m_MessageFont) = False Then
				Return (False)
			End If
		End If

		cLogManager.LogManager.AddBlank()
		If Not m_HeaderBlock_Uniform Is Nothing Then
			cLogManager.LogManager.AddMessage("Uniform", eMessageLevel.BasicMessage, m_HeaderFont)
			If m_HeaderBlock_Uniform.ParseHeaderBlockContents(True, m_MessageFont) = False Then
				Return (False)
			End If
		End If

		cLogManager.LogManager.AddBlank()
		If Not m_HeaderBlock_Wind Is Nothing Then
			cLogManager.LogManager.AddMessage("Wind", eMessageLevel.BasicMessage, m_HeaderFont)
			If m_HeaderBlock_Wind.ParseHeaderBlockContents(True, m_MessageFont) = False Then
				Return (False)
			End If
		End If

		cLogManager.LogManager.AddBlank()
		If Not m_HeaderBlock_Offsets Is Nothing Then
			cLogManager.LogManager.AddMessage("Offsets", eMessageLevel.BasicMessage, m_HeaderFont)
			If m_HeaderBlock_Offsets.ParseHeaderBlockContents(True, m_MessageFont) = False Then
				Return (False)
			End If
		End If

		cLogManager.LogManager.AddBlank()
		If Not m_HeaderBlock_Allowables Is Nothing Then
			cLogManager.LogManager.AddMessage("Allowables", eMessageLevel.BasicMessage, m_HeaderFont)
			If m_HeaderBlock_Allowables.ParseHeaderBlockContents(True, m_MessageFont) = False Then
				Return (False)
			End If
		End If

		cLogManager.LogManager.AddBlank()
		If Not m_HeaderBlock_SIFTees Is Nothing Then
			cLogManager.LogManager.AddMessage("SIF & Tees", eMessageLevel.BasicMessage, m_HeaderFont)
			If m_HeaderBlock_SIFTees.ParseHeaderBlockContents(True, m_MessageFont) = False Then
				Return (False)
			End If
		End If

		cLogManager.LogManager.AddBlank()
		If Not m_HeaderBlock_Reducers Is Nothing Then
			cLogManager.LogManager.AddMessage("Reducers", eMessageLevel.BasicMessage, m_HeaderFont)
			If m_HeaderBlock_Reducers.ParseHeaderBlockContents(True, m_MessageFont) = False Then
				Return (False)
			End If
		End If

		cLogManager.LogManager.AddBlank()
		If Not m_HeaderBlock_Flanges Is Nothing Then
			cLogManager.LogManager.AddMessage("Flanges", eMessageLevel.BasicMessage, m_HeaderFont)
			If m_HeaderBlock_Flanges.ParseHeaderBlockContents(True, m_MessageFont) = False Then
				Return (False)
			End If
		End If

		cLogManager.LogManager.AddBlank()
		If Not m_HeaderBlock_Equipment Is Nothing Then

			cLogManager.LogManager.AddMessage("Equipment", eMessageLevel.BasicMessage, m_HeaderFont)
			If m_HeaderBlock_Equipment.ParseHeaderBlockContents(True, m_MessageFont) = False Then
				Return (False)
			End If
		End If

		cLogManager.LogManager.AddBlank()
		If Not m_HeaderBlock_Misc Is Nothing Then
			' Misc needs the element, nozzle and hanger counts before it can parse. They come from
			' the Control block, which is parsed earlier in this method.
			m_HeaderBlock_Misc.NumElements = m_HeaderBlock_Control.NumElements
			m_HeaderBlock_Misc.NumNozzles = m_HeaderBlock_Control.NumNozzles
			m_HeaderBlock_Misc.NumHangers = m_HeaderBlock_Control.NumSpringHangers
			cLogManager.LogManager.AddMessage("Misc", eMessageLevel.BasicMessage, m_HeaderFont)
			If m_HeaderBlock_Misc.ParseHeaderBlockContents(True, m_MessageFont) = False Then
				Return (False)
			End If
		End If

		cLogManager.LogManager.AddBlank()
		If Not m_HeaderBlock_UnitConversionData Is Nothing Then
			cLogManager.LogManager.AddMessage("Unit Conversion", eMessageLevel.BasicMessage, m_HeaderFont)
			If m_HeaderBlock_UnitConversionData.ParseHeaderBlockContents(True, m_MessageFont) = False Then
				Return (False)
			End If
		End If

		cLogManager.LogManager.AddBlank()
		' Parsed last, before ParseC2Model hands it to GetFinalCIIJointLocations.
		If Not m_HeaderBlock_CoordinateData Is Nothing Then
			cLogManager.LogManager.AddMessage("Nodal Coordinate Data", eMessageLevel.BasicMessage, m_HeaderFont)
			If m_HeaderBlock_CoordinateData.ParseHeaderBlockContents(True, m_MessageFont) = False Then
				Return (False)
			End If
		End If

		cLogManager.LogManager.AddBlank()

		Return (True)
	End Function

	''' <summary>
	''' Draws in a fixed order: pipes, nodes, pipe labels, node labels. Each part checks its own
	''' visibility option and may add nothing.
	''' </summary>
	Public Function GetGraphics() As List(Of Media3D.Visual3D)
		Dim listToReturn As New List(Of Media3D.Visual3D)

		GetGraphics_AddPipes(listToReturn)
		GetGraphics_AddPipeNodes(listToReturn)
		GetGraphics_AddPipeLabels(listToReturn)
		GetGraphics_AddPipeNodeLabels(listToReturn)

		Return listToReturn
	End Function

	''' <summary>
	''' The extruded view adds a visual for every element with no import-status filter; only the
	''' line view filters.
	''' </summary>
	Public Sub GetGraphics_AddPipes(ByRef inList As List(Of Media3D.Visual3D))

		If GraphicsOptions.Pipes_Visible = False Then
			Exit Sub
		End If

		If GraphicsOptions.ViewType = Graphics.cGraphicsOptions.eViewType.Extruded Then

			For i As Integer = 0 To m_HeaderBlock_Elements.Elements.Count - 1

				' Set before each Graphics_Pipe is built, so the shared helper holds this
				' element's index while the visual is created.
				cHelixToolkitHelper.CurrentPipeIndex = i

				Dim g As New Graphics.Graphics_Pipe(Me, i)

				' Colors go by priority: rigid first, then flanges, then reducers, then plain
				' pipe. A non-zero pointer marks the feature, so a rigid element that also has a
				' flange still shows as rigid.
				If m_HeaderBlock_Elements.Elements(i).Auxiliary_RigidElementPointer <> 0 Then
					g.Material = New Media3D.EmissiveMaterial(New Media.SolidColorBrush(GraphicsOptions.Color_PipesRigid))
				ElseIf m_HeaderBlock_Elements.Elements(i).Auxiliary_FlangePointer <> 0 Then
					g.Material = New Media3D.EmissiveMaterial(New Media.SolidColorBrush(GraphicsOptions.Color_PipesWithFlanges))
				ElseIf m_HeaderBlock_Elements.Elements(i).Auxiliary_ReducerPointer <> 0 Then
					g.Material = New Media3D.EmissiveMaterial(New Media.SolidColorBrush(GraphicsOptions.Color_PipesReducer))
				Else
					g.Material = New Media3D.EmissiveMaterial(New Media.SolidColorBrush(GraphicsOptions.Color_Pipes))
				End If

				inList.Add(g)

			Next

		ElseIf GraphicsOptions.ViewType = Graphics.cGraphicsOptions.eViewType.Line Then

			For i As Integer = 0 To m_HeaderBlock_Elements.Elements.Count - 1

				If ShouldPipeBeDisplayedBasedOnImportStatus(i) = True Then
					Dim g As New Graphics.Graphics_Pipe_LineView()
					g.C2Model = Me
					g.C2ModelElementIndex = i
					g.Thickness = 1.0F * GraphicsOptions.PipeRadiusMultiplier

					If m_HeaderBlock_Elements.Elements(i).Auxiliary_RigidElementPointer <> 0 Then
						g.Color = GraphicsOptions.Color_PipesRigid
					ElseIf m_HeaderBlock_Elements.Elements(i).Auxiliary_FlangePointer <> 0 Then
						g.Color = GraphicsOptions.Color_PipesWithFlanges
					ElseIf m_HeaderBlock_Elements.Elements(i).Auxiliary_ReducerPointer <> 0 Then
						g.Color = GraphicsOptions.Color_PipesReducer
					Else
						g.Color = GraphicsOptions.Color_Pipes
					End If

					Dim ID_NodeFrom = m_HeaderBlock_Elements.Elements(i).NodeFromNumber
					Dim ID_NodeTo = m_HeaderBlock_Elements.Elements(i).NodeToNumber

					g.Points.Clear()
					' Endpoints come from FinalCIIJointLocations, which receives every element's
					' nodes during ParseC2Model, so this view needs a completed parse.
					g.Points.Add(New Media3D.Point3D(FinalCIIJointLocations(ID_NodeFrom).X, FinalCIIJointLocations(ID_NodeFrom).Y, FinalCIIJointLocations(ID_NodeFrom).Z))
					g.Points.Add(New Media3D.Point3D(FinalCIIJointLocations(ID_NodeTo).X, FinalCIIJointLocations(ID_NodeTo).Y, FinalCIIJointLocations(ID_NodeTo).Z))

					inList.Add(g)

				End If

			Next

		End If

	End Sub

	''' <summary>
	''' A node shared by several elements gets one visual, from the first element that lists it.
	''' NodeLocation 0 is the element's start node and 1 is its end node.
	''' </summary>
	Public Sub GetGraphics_AddPipeNodes(ByRef inList As List(Of Media3D.Visual3D))

		If GraphicsOptions.Nodes_Visible = False Then
			Exit Sub
		End If

		Dim AddedNodeList As New List(Of Integer)

		If GraphicsOptions.ViewType = Graphics.cGraphicsOptions.eViewType.Extruded Then

			For i As Integer = 0 To m_HeaderBlock_Elements.Elements.Count - 1

				Dim ID_NodeFrom = m_HeaderBlock_Elements.Elements(i).NodeFromNumber
				Dim ID_NodeTo = m_HeaderBlock_Elements.Elements(i).NodeToNumber
				cHelixToolkitHelper.CurrentPipeIndex = i

				If AddedNodeList.Contains(ID_NodeFrom) = False Then
					' As with pipes, the helper's node location is set before the node visual is
					' built.
					cHelixToolkitHelper.CurrentNodeLocation = 0
					Dim g As New Graphics.Graphics_Node(Me, i, 0)
					g.Material = New Media3D.EmissiveMaterial(New Media.SolidColorBrush(GraphicsOptions.Color_Nodes))
					inList.Add(g)
					AddedNodeList.Add(ID_NodeFrom)
				End If

				If AddedNodeList.Contains(ID_NodeTo) = False Then
					cHelixToolkitHelper.CurrentNodeLocation = 1
					Dim g2 As New Graphics.Graphics_Node(Me, i, 1)
					g2.Material = New Media3D.EmissiveMaterial(New Media.SolidColorBrush(GraphicsOptions.Color_Nodes))
					inList.Add(g2)
					AddedNodeList.Add(ID_NodeTo)
				End If

			Next

		ElseIf GraphicsOptions.ViewType = Graphics.cGraphicsOptions.eViewType.Line Then

			''Add Nodes from "From"
			For i As Integer = 0 To m_HeaderBlock_Elements.Elements.Count - 1

				If ShouldPipeBeDisplayedBasedOnImportStatus(i) = True Then
					Dim ID_NodeFrom = m_HeaderBlock_Elements.Elements(i).NodeFromNumber
					Dim ID_NodeTo = m_HeaderBlock_Elements.Elements(i).NodeToNumber

					If AddedNodeList.Contains(ID_NodeFrom) = False Then
						Dim g As New Graphics.Graphics_Node_LineView()
						g.C2Model = Me
						g.C2ModelElementIndex = i
						g.Color = GraphicsOptions.Color_Nodes
						' Node size is 5, scaled by the option's multiplier.
						g.Size = 5 * GraphicsOptions.NodeRadiusMultiplier
						g.NodeLocation = 0

						g.Points.Clear()
						g.Points.Add(New Media3D.Point3D(FinalCIIJointLocations(ID_NodeFrom).X, FinalCIIJointLocations(ID_NodeFrom).Y, FinalCIIJointLocations(ID_NodeFrom).Z))

						inList.Add(g)
						AddedNodeList.Add(ID_NodeFrom)
					End If

					If AddedNodeList.Contains(ID_NodeTo) = False Then
						Dim g As New Graphics.Graphics_Node_LineView()
						g.C2Model = Me
						g.C2ModelElementIndex = i
						g.Color = GraphicsOptions.Color_Nodes
						g.Size = 5 * GraphicsOptions.NodeRadiusMultiplier
						g.NodeLocation = 1

						g.Points.Clear()
						g.Points.Add(New Media3D.Point3D(FinalCIIJointLocations(ID_NodeTo).X, FinalCIIJointLocations(ID_NodeTo).Y, FinalCIIJointLocations(ID_NodeTo).Z))

						inList.Add(g)
						AddedNodeList.Add(ID_NodeTo)
					End If

				End If

			Next

		End If

	End Sub

	''' <summary>
	''' Labels each displayed element "from - to" at the midpoint of its end locations. Example:
	''' nodes 10 at (0,0,0) and 20 at (10,4,0) give "10 - 20" at (5,2,0).
	''' </summary>
	Public Sub GetGraphics_AddPipeLabels(ByRef inList As List(Of Media3D.Visual3D))

		If GraphicsOptions.Pipe_Labels_Visible = False Then
			Exit Sub
		End If

		For i As Integer = 0 To m_HeaderBlock_Elements.Elements.Count - 1
			If ShouldPipeBeDisplayedBasedOnImportStatus(i) = True Then
				Dim ID_NodeFrom = m_HeaderBlock_Elements.Elements(i).NodeFromNumber
				Dim ID_NodeTo = m_HeaderBlock_Elements.Elements(i).NodeToNumber

				Dim PipeCenter As New Media3D.Point3D(
				(FinalCIIJointLocations(ID_NodeFrom).X + FinalCIIJointLocations(ID_NodeTo).X) / 2.0F,
				(FinalCIIJointLocations(ID_NodeFrom).Y + FinalCIIJointLocations(ID_NodeTo).Y) / 2.0F,
				(FinalCIIJointLocations(ID_NodeFrom).Z + FinalCIIJointLocations(ID_NodeTo).Z) / 2.0F)

				Dim g As New HelixToolkit.Wpf.BillboardTextVisual3D
				g.Foreground = New Media.SolidColorBrush(GraphicsOptions.Color_Text)
				g.Position = PipeCenter
				g.Text = String.Format("{0} - {1}", ID_NodeFrom, ID_NodeTo)
				inList.Add(g)
			End If
		Next

	End Sub

	''' <summary>
	''' Labels each node once at its location, taking it from the first displayed element that lists
	''' it; a node that appears only on hidden elements gets no label.
	''' </summary>
	Public Sub GetGraphics_AddPipeNodeLabels(ByRef inList As List(Of Media3D.Visual3D))

		If GraphicsOptions.Node_Labels_Visible = False Then
			Exit Sub
		End If

		''Add Nodes from "From"
		Dim AddedNodeList As New List(Of Integer)

		For i As Integer = 0 To m_HeaderBlock_Elements.Elements.Count - 1
			If ShouldPipeBeDisplayedBasedOnImportStatus(i) = True Then

				Dim ID_NodeFrom = m_HeaderBlock_Elements.Elements(i).NodeFromNumber
				Dim ID_NodeTo = m_HeaderBlock_Elements.Elements(i).NodeToNumber

				If AddedNodeList.Contains(ID_NodeFrom) = False Then
					Dim PipeCenterFrom As New Media3D.Point3D(
						FinalCIIJointLocations(ID_NodeFrom).X,
						FinalCIIJointLocations(ID_NodeFrom).Y,
						FinalCIIJointLocations(ID_NodeFrom).Z)

					Dim g2 As New HelixToolkit.Wpf.BillboardTextVisual3D
					g2.Foreground = New Media.SolidColorBrush(GraphicsOptions.Color_Text)
					g2.Position = PipeCenterFrom
					g2.Text = String.Format("{0}", ID_NodeFrom)
					inList.Add(g2)
					AddedNodeList.Add(ID_NodeFrom)

				End If

				If AddedNodeList.Contains(ID_NodeTo) = False Then
					Dim PipeCenterTo As New Media3D.Point3D(
						FinalCIIJointLocations(ID_NodeTo).X,
						FinalCIIJointLocations(ID_NodeTo).Y,
						FinalCIIJointLocations(ID_NodeTo).Z)

					Dim g2 As New HelixToolkit.Wpf.BillboardTextVisual3D
					g2.Foreground = New Media.SolidColorBrush(GraphicsOptions.Color_Text)
					g2.Position = PipeCenterTo
					g2.Text = String.Format("{0}", ID_NodeTo)
					inList.Add(g2)
					AddedNodeList.Add(ID_NodeTo)
				End If

			End If

		Next
	End Sub

	''' <summary>
	''' All shows every element. Imported shows an element whose map entry exists and holds at least
	''' one created element. NotImported shows an element whose entry is missing or empty. Any other
	''' status shows nothing.
	''' </summary>
	Public Function ShouldPipeBeDisplayedBasedOnImportStatus(inPipeIndex As Integer) As Boolean
		Dim ReturnValue As Boolean = False

		Select Case GraphicsOptions.ObjectImportStatus

			Case Graphics.cGraphicsOptions.eObjectImportStatus.All
				''Objects with Import Status:  Imported, NotImported, N/A
				ReturnValue = True

		End Select

		If GraphicsOptions.ObjectImportStatus = Graphics.cGraphicsOptions.eObjectImportStatus.Imported Then
			''Objects with Import Status:  Imported
			''NOTE:  An element is imported, if a corresponding spine is created.
			If m_CIIElementZenleLixPlantElementsMap.ContainsKey(inPipeIndex) Then
				If m_CIIElementZenleLixPlantElementsMap.Item(inPipeIndex).Count > 0 Then
					ReturnValue = True
				End If
			End If
		End If

		If GraphicsOptions.ObjectImportStatus = Graphics.cGraphicsOptions.eObjectImportStatus.NotImported Then
			''Objects with Import Status:  NotImported
			''NOTE:  An element is not imported, if a corresponding spine is not created.
			If m_CIIElementZenleLixPlantElementsMap.ContainsKey(inPipeIndex) = False Then
				ReturnValue = True
			ElseIf m_CIIElementZenleLixPlantElementsMap.ContainsKey(inPipeIndex) Then
				If m_CIIElementZenleLixPlantElementsMap.Item(inPipeIndex).Count = 0 Then
					ReturnValue = True
				End If
			End If
		End If

		Return ReturnValue
	End Function
#End Region

#Region "Public Methods"
	''' <summary>
	''' The HTML report is written before the dialog opens, and the dialog's result is returned.
	''' </summary>
	Public Function ShowFormWithGraphicsOfParsedModel() As Boolean
		WriteHTMLReport()
		Dim frmParsed = New Forms.fC2Model_Parsed() With {.C2Model = Me}
		Return frmParsed.ShowDialog().Value
	End Function

	Public Function ShowFormWithGraphicsOfConvertedModel() As Boolean
		WriteHTMLReport()
		Dim frmConverted = New Forms.fC2Model_Converted() With {.C2Model = Me}
		Return frmConverted.ShowDialog().Value
	End Function

	''' <summary>
	''' Writes the File Contents page that the forms show: the ToHTML of every parsed header block, in
	''' file order, at the placeholder of the report template, saved as the import file's path plus
	''' ".html".
	''' </summary>
	Public Sub WriteHTMLReport()
		Dim blocks As cC2HeaderBlock() = {m_HeaderBlock_Version, m_HeaderBlock_Control, m_HeaderBlock_Elements, m_HeaderBlock_Bends,
			m_HeaderBlock_Rigid, m_HeaderBlock_ExpansionJoint, m_HeaderBlock_Restraint, m_HeaderBlock_Displacement,
			m_HeaderBlock_ForceMoment, m_HeaderBlock_Uniform, m_HeaderBlock_Wind, m_HeaderBlock_Offsets, m_HeaderBlock_Allowables,
			m_HeaderBlock_SIFTees, m_HeaderBlock_Reducers, m_HeaderBlock_Flanges, m_HeaderBlock_Equipment, m_HeaderBlock_Misc,
			m_HeaderBlock_UnitConversionData, m_HeaderBlock_CoordinateData}
		Dim contents As String = String.Concat(blocks.Where(Function(b) b IsNot Nothing).Select(Function(b) b.ToHTML()))
		' Overwrites the file next to the import file on every call, and replaces every occurrence
		' of the placeholder.
		IO.File.WriteAllText(ImportOptions.CIIFileToImport & ".html", HTMLReportTemplateContents.Replace("<!--CII_BLOCKS-->", contents))
	End Sub

	''' <summary>
	''' Rebuilds NodeGroups from the current elements and coordinate block, then copies each node's
	''' final position into the dictionary, keyed by node number. A node found in several groups
	''' takes its position from the first group in placement order. Keys already in the dictionary
	''' are left as they are. Always returns True.
	''' </summary>
	Public Function GetFinalCIIJointLocations(ByRef outCIIJointLocations As Dictionary(Of Integer, sPoint3D)) As Boolean

		If outCIIJointLocations Is Nothing Then
			outCIIJointLocations = New Dictionary(Of Integer, sPoint3D)
		End If

		Me.NodeGroups = New cNodeGroups()
		' The ignore flag comes from the import options, which the constructor always sets once
		' the version check passes.
		Me.NodeGroups.Populate(m_HeaderBlock_Elements, m_HeaderBlock_CoordinateData, m_ImportOptions.IgnoreCoordinateBlockData)

		''Populate outCIIJointLocations
		For i As Integer = 0 To Me.NodeGroups.NodeGroups.Count - 1

			For j As Integer = 0 To Me.NodeGroups.NodeGroups(i).Nodes.Count - 1
				If outCIIJointLocations.ContainsKey(Me.NodeGroups.NodeGroups(i).Nodes(j).NodeNumber) = False Then
					outCIIJointLocations.Add(Me.NodeGroups.NodeGroups(i).Nodes(j).NodeNumber,
											 New sPoint3D(Me.NodeGroups.NodeGroups(i).Nodes(j).X,
													  Me.NodeGroups.NodeGroups(i).Nodes(j).Y,
													  Me.NodeGroups.NodeGroups(i).Nodes(j).Z))
				End If
			Next

		Next

		Return True
	End Function

	''' <summary>
	''' Maps CII axes to ZENLELIX plant axes and scales them. With Y up, (X, Y, Z) becomes (-Z, -X,
	''' Y); with Z up, it becomes (Y, -X, Z). Example with scale 1 and Y up: (1, 2, 3) becomes (-3,
	''' -1, 2).
	''' </summary>
	Protected Sub ConvertCoordinatesFromCIIToZENLELIXPlant(ByRef outX As Double, ByRef outY As Double, ByRef outZ As Double, Optional inScaleFactor As Double = 1.0F)

		' The inputs are copied first because the ByRef arguments are overwritten one at a time.
		Dim X As Double = outX
		Dim Y As Double = outY
		Dim Z As Double = outZ

		If VerticalAxisOption = eVerticalAxisOption.YUp Then
			outX = -Z * inScaleFactor
			outY = -X * inScaleFactor
			outZ = Y * inScaleFactor

		Else
			outX = Y * inScaleFactor
			outY = -X * inScaleFactor
			outZ = Z * inScaleFactor

		End If
	End Sub

	''' <summary>
	''' Undoes the linear conversion by subtracting the offset and dividing by the factor. Example:
	''' a factor of 2 and an offset of 10 turn 30 into (30 - 10) / 2 = 10.
	''' </summary>
	Protected Function ConvertAbsoluteTemperature_FromCIIUserUnits_ToCIIInternalUnits(inTemperature As Double) As Double
		Return (inTemperature / m_HeaderBlock_UnitConversionData.UnitsData.Conversion_Temperature -
			m_HeaderBlock_UnitConversionData.UnitsData.Conversion_TemperatureOffset / m_HeaderBlock_UnitConversionData.UnitsData.Conversion_Temperature)
	End Function

	''' <summary>
	''' Takes half the angle between the two legs that meet at the tip and multiplies its tangent by
	''' the shorter leg's length; Math.Tan expects radians. Example: legs of 10 and 6 at a right
	''' angle give a half angle of π/4, a tangent of 1 and a radius of 6.
	''' </summary>
	Protected Function GetMaximumElbowRadius(inStartPoint As sPoint3D, inTIPPoint As sPoint3D, inEndPoint As sPoint3D) As Double

		Dim StartVector = New sVector3(inStartPoint, inTIPPoint)
		Dim EndVector = New sVector3(inEndPoint, inTIPPoint)
		Dim MaxRadiusLength As Double = System.Math.Min(StartVector.Length(), EndVector.Length())
		Dim InnerAngle As Double = sVector3.AngleBetweenTwoVectors(StartVector, EndVector) / 2.0F
		Return System.Math.Tan(InnerAngle) * MaxRadiusLength
	End Function

	''' <summary>
	''' Does nothing here; it is Overridable so derived models can supply their own log display.
	''' </summary>
	Public Overridable Sub DisplayImportLogs()

	End Sub

#End Region
	''' <summary>
	''' Final CII node positions keyed by node number, filled by ParseC2Model and read by the line
	''' view and all label drawing.
	''' </summary>
	Public Property FinalCIIJointLocations As Dictionary(Of Integer, sPoint3D)
	''' <summary>
	''' Created when first read, so that parsing alone never loads the WPF types the options hold.
	''' </summary>
	Public Property GraphicsOptions As Graphics.cGraphicsOptions
		Get
			If m_GraphicsOptions Is Nothing Then m_GraphicsOptions = New Graphics.cGraphicsOptions()
			Return m_GraphicsOptions
		End Get
		Set(value As Graphics.cGraphicsOptions)
			m_GraphicsOptions = value
		End Set
	End Property
	Private m_GraphicsOptions As Graphics.cGraphicsOptions
	''' <summary>
	''' Set to False by the constructor.
	''' </summary>
	Public Property SuspendGraphicsUpdating As Boolean
	Public Property HTMLReportTemplateContents As String
	Public Property HTMLX3DMarkupTemplateContents As String

End Class
