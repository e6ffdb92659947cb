' Handles identifiers and tree lookups for OLAP metadata. Names are validated and quoted with the
' square-bracket delimiters declared in basPublicVariable. A TreeView node is mapped back to the
' ADOMD object it shows by collecting node names from the node up to the root. The walk then
' descends the active catalog from cube to dimension, hierarchy, level and member.
' molap_ctActiveCatalog must be set before oGetAssociatedObject is called.
Option Strict Off
Option Explicit On 
Module basPublicFunction
	
	''' <summary>
	''' Returns legal or empty names unchanged. Any other name is wrapped in brackets, with each "]"
	''' doubled. For example, "a]b" becomes "[a]]b]", and "Sales" becomes "[Sales]" because bare
	''' names must be lowercase.
	''' </summary>
	Public Function sGetLegalName(ByVal sName As String) As String
		
		If fIsLegalName(sName) Or (sName = vbNullString) Then
			sGetLegalName = sName
		Else
			
			sGetLegalName = "" & g_sStartDelimiter
			
			Dim iIndex As Long
			For iIndex = 1 To Len(sName)
				If (Mid(sName, iIndex, 1) = g_sEndDelimiter) Then
					sGetLegalName = sGetLegalName & g_sEndDelimiter & g_sEndDelimiter
				Else
					sGetLegalName = sGetLegalName & Mid(sName, iIndex, 1)
				End If
			Next iIndex
			
			sGetLegalName = sGetLegalName & g_sEndDelimiter
		End If
		
		Debug.Assert((fIsLegalName(sGetLegalName) Or (sGetLegalName = vbNullString)))
		
	End Function
	
	''' <summary>
	''' A bracketed name must be at least 3 characters long and end with "]", and each inner "]"
	''' must be doubled. A bare name must start with a lowercase letter and continue with lowercase
	''' letters, digits or "_", using the default case-sensitive InStr.
	''' </summary>
	Public Function fIsLegalName(ByVal sName As String) As Boolean
		
		fIsLegalName = False
		
		Dim iIndex As Long
		
		If Left(sName, 1) = g_sStartDelimiter Then
			If Len(sName) < 3 Then
				Exit Function 'Too Short
			ElseIf Right(sName, 1) <> g_sEndDelimiter Then 
				Exit Function
			End If
			
			Dim bNext As Boolean
			' bNext marks an unpaired "]" whose next character must be another "]". For example,
			' "[a]b]" fails at "b", while "[a]]b]" passes.
			For iIndex = 2 To Len(sName) - 1
				If bNext = True Then
					If Mid(sName, iIndex, 1) = g_sEndDelimiter Then
						bNext = False
					Else
						Exit Function
					End If
				Else
					If Mid(sName, iIndex, 1) = g_sEndDelimiter Then
						bNext = True
					End If
				End If
			Next iIndex
			' A pending single "]" just before the closing bracket, as in "[a]]", makes the name
			' illegal.
			If (bNext = True) Then Exit Function
		Else
			If Len(sName) = 0 Then Exit Function
			If InStr("abcdefghijklmnopqrstuvwxyz", Left(sName, 1)) = 0 Then Exit Function
			
			For iIndex = 2 To Len(sName)
				If InStr("abcdefghijklmnopqrstuvwxyz1234567890_", Mid(sName, iIndex, 1)) = 0 Then Exit Function
			Next iIndex
		End If
		
		fIsLegalName = True
		
	End Function
	
	Public Function fChildrenPopulated(ByVal Nd As System.Windows.Forms.TreeNode) As Boolean
		
		Dim chNd As System.Windows.Forms.TreeNode
		
		'Is there a dummy node?
		If Nd.Nodes.Count = 1 Then
			
			' A single child with empty text is a placeholder, so the function returns the default
			' False only in that case. A node with no children counts as populated.
			chNd = Nd.Nodes.Item(0)
			
			If chNd.Text <> vbNullString Then
				fChildrenPopulated = True
			End If
			
		Else
			fChildrenPopulated = True
		End If
		
	End Function
	
	''' <summary>
	''' The walk climbs from Nd to the root and stores names from index 1 upward. The root's cube
	''' name therefore ends at the highest index, and iIndex counts down as the catalog is
	''' descended.
	''' </summary>
	Public Function oGetAssociatedObject(ByVal Nd As System.Windows.Forms.TreeNode) As Object
		
		Debug.Assert((Not (Nd Is Nothing)))
		
		Dim iIndex As Long
		' Index 0 is never used, so at most 67 tree levels fit.
		Dim sName(m_iMaxMetadataTreeDepth - 1) As String
		Dim ctCube As ADOMD.CubeDef
		Dim ctDimension As ADOMD.Dimension
		Dim chHierarchy As ADOMD.Hierarchy
		Dim ctLevel As ADOMD.Level
		Dim ctMember As ADOMD.Member
		Dim iImgIndex As Integer
		
		Dim chNd As System.Windows.Forms.TreeNode
		
		chNd = Nd
		
		Do While Not chNd Is Nothing
			iIndex = iIndex + 1
			iImgIndex = chNd.ImageIndex
			Select Case iImgIndex
				Case imgIcons.icoMember
					' Member nodes are matched by Tag instead of their display text.
					sName(iIndex) = chNd.Tag.ToString
				Case Else
					sName(iIndex) = chNd.Text
			End Select
			chNd = chNd.Parent
		Loop 

		ctCube = molap_ctActiveCatalog.CubeDefs(sName(iIndex))

		'	sName(1) will be Cube name
		iIndex = iIndex - 1
		If iIndex = 0 Then
			oGetAssociatedObject = ctCube
			Exit Function
		End If
		
		'	sName(2) will be Dimension name
		ctDimension = ctCube.Dimensions(sName(iIndex))
		iIndex = iIndex - 1
		If iIndex = 0 Then
			' A dimension with one hierarchy has no hierarchy node in the tree. Selecting the
			' dimension node therefore returns that hierarchy.
			If ctDimension.Hierarchies.Count = 1 Then
				oGetAssociatedObject = ctDimension.Hierarchies.Item(0)
			Else
				oGetAssociatedObject = ctDimension
			End If
			Exit Function
		End If
		
		'	sName(3) will be Hierarchy
		If ctDimension.Hierarchies.Count = 1 Then
			' No tree level was consumed here, so iIndex stays the same. For example, Cube > Dim >
			' Level > Member gives depth 4: the cube leaves 3, the dimension 2, the level 1, and
			' the member 0.
			chHierarchy = ctDimension.Hierarchies.Item(0)
		Else
			chHierarchy = ctDimension.Hierarchies(sName(iIndex))
			iIndex = iIndex - 1
		End If
		If iIndex = 0 Then
			oGetAssociatedObject = chHierarchy
			Exit Function
		End If
		
		'	sName(4) will be Level
		ctLevel = chHierarchy.Levels(sName(iIndex))
		iIndex = iIndex - 1
		If iIndex = 0 Then
			oGetAssociatedObject = ctLevel
			Exit Function
		End If
		
		'	sName(5) will be Member
		ctMember = ctLevel.Members(sName(iIndex))
		iIndex = iIndex - 1
		' Each deeper member node is looked up among the previous member's children.
		Do Until iIndex = 0
			ctMember = ctMember.Children(sName(iIndex))
			iIndex = iIndex - 1
		Loop 
		
		oGetAssociatedObject = ctMember
		
	End Function
End Module
