Module basPublicFunction

    '' pwd     : a password typed at login
    '' returns : the password as a connection string value. Only a password holding ; or a quote
    ''           is quoted: conndw is stored in t_connstr, whose readers (getuser_pass) take the
    ''           password as written.
    Function sConnStrPassword(ByVal pwd As String) As String
        If pwd.IndexOfAny(";""'".ToCharArray()) < 0 Then Return pwd
        Return """" & pwd.Replace("""", """""") & """"
    End Function

    '' sName  : the unbracketed name of a dimension, hierarchy, level, or member
    '' returns : a properly bracketed name of that thing which is suitable
    ''           for use in MDX.
    Function sGetLegalName(ByVal sName As String) As String
        Dim i As Long
        Dim lNameLen As Long

        ' A name starting with "[" that is already validly bracketed is returned unchanged, not
        ' bracketed again.
        If fIsLegalName(sName) Or (sName = vbNullString) Then
            sGetLegalName = sName

        Else
            ' Each "]" is doubled, so "a]b" becomes "[a]]b]".
            sGetLegalName = "["
            i = 1
            lNameLen = Len(sName)
            Do While i <= lNameLen
                If Mid$(sName, i, 1) = "]" Then
                    sGetLegalName = sGetLegalName & "]]"
                    i = i + 1

                Else
                    sGetLegalName = sGetLegalName & Mid(sName, i, 1)
                    i = i + 1
                End If
            Loop
            sGetLegalName = sGetLegalName & "]"
        End If

        Debug.Assert(fIsLegalName(sGetLegalName) Or (sGetLegalName = vbNullString))

    End Function

    '' sName  : raw unbracketed name of a UI or MD object
    '' returns  : true if braketed correctly (or contains no characters
    ''    requiring bracketing).  False otherwise.
    ''
    '' NOTE:  this does NOT check length or uniqueness - just
    ''   grammar
    Function fIsLegalName(ByVal sName As String) As Boolean
        Dim fInBracket As Boolean
        Dim i As Long
        Dim iNameLen As Long
        Dim sFirst As String

        sFirst = Left(sName, 1)
        If sFirst = "[" Then
            ' "[]" has no name inside, so it is rejected.
            If Len(sName) < 3 Then Exit Function
            If Not Right(sName, 1) = "]" Then Exit Function

            ' Only the characters between the outer brackets are scanned.
            i = 2
            iNameLen = Len(sName) - 1
            Do While i <= iNameLen
                If fInBracket Then
                    Select Case Mid$(sName, i, 1)
                        Case "]"
                            '' a doubled "]" is an escaped bracket; get out of
                            '' bracketing mode and go to next character
                            fInBracket = False
                            i = i + 1
                            Exit Select

                        Case Else
                            '' a single "]" inside the name is bad
                            Exit Do
                    End Select

                Else
                    Select Case Mid$(sName, i, 1)
                        Case "]"
                            '' a "]" must be doubled; get into bracket mode
                            '' and move forward one character
                            fInBracket = True
                            i = i + 1

                        Case Else
                            '' ordinary character; go to next character
                            i = i + 1

                    End Select
                End If
            Loop

            '' if we ended in bracket mode, a "]" was left unpaired
            '' and the name is not syntactically correct
            If fInBracket Then Exit Function

        Else
            ' Needed because InStr with an empty search string returns 1, so an empty name would
            ' otherwise pass the next check.
            If Len(sName) = 0 Then Exit Function
            If InStr("abcdefghijklmnopqrstuvwxyz", sFirst) = 0 Then Exit Function

            For i = 2 To Len(sName)
                If InStr("abcdefghijklmnopqrstuvwxyz1234567890_", Mid$(sName, i, 1)) = 0 Then Exit Function
            Next
        End If

        fIsLegalName = True
    End Function

    Function fChildrenPopulated(ByVal Nd As TreeNode) As Boolean
        ' A single child with empty text is a placeholder for children not yet loaded. No children
        ' at all counts as populated.
        If Nd.Nodes.Count = 1 Then
            fChildrenPopulated = (Not Nd.Nodes.Item(0).Text = vbNullString)

        Else    ''  <>1 children means it's populated
            fChildrenPopulated = True
        End If

    End Function
    Function oGetAssociatedObject(ByVal Nd As TreeNode) As Object
        '' builds a three array as a list of the components of the MDX
        '' names in order.
        ''
        '' nd must be a dimension, hierarchy, level or member
        ''  if it is none of these, I'm going to need more coding....

        Dim i As Long
        Dim s(67) As String

        Dim oCube As Microsoft.AnalysisServices.AdomdClient.CubeDef
        Dim oDim As Microsoft.AnalysisServices.AdomdClient.Dimension
        Dim oHier As Microsoft.AnalysisServices.AdomdClient.Hierarchy
        Dim oLev As Microsoft.AnalysisServices.AdomdClient.Level
        Dim oMember As Microsoft.AnalysisServices.AdomdClient.Member
        Dim ndWalk As TreeNode

        Debug.Assert(Not Nd Is Nothing)

        '' count backwards for i = how many values are
        '' in the tag
        ndWalk = Nd
        ' Walks from the node up to the root. s(1) holds the node itself and s(i) ends on the root
        ' cube. For Sales > Time > Year, s(1)="Year", s(2)="Time", s(3)="Sales" and i=3. Index 0
        ' stays unused, so the tree can be at most 67 levels deep.
        Do Until ndWalk Is Nothing
            i = i + 1
            '' if it's a baby node (one with a tag),
            '' the tag will contain the
            '' the entire rest of the name...
            If ndWalk.ImageIndex = 20 Then
                s(i) = ndWalk.Tag.ToString()
            Else
                s(i) = ndWalk.Text
            End If
            ndWalk = ndWalk.Parent
        Loop

        '' i = cube
        '' guaranteed to exist...
        oCube = molap_cnActiveConnection.Cubes(s(i))
        i = i - 1
        If i = 0 Then Return oCube

        '' now find  dimension collect the name
        oDim = oCube.Dimensions(s(i))
        i = i - 1
        If i = 0 Then
            ' A dimension with a single hierarchy is returned as that hierarchy.
            If oDim.Hierarchies.Count = 1 Then
                Return oDim.Hierarchies.Item(0)
            Else
                Return oDim
            End If
        End If

        '' now find hierarchy and collect the name
        If oDim.Hierarchies.Count = 1 Then
            oHier = oDim.Hierarchies.Item(0)
        Else
            For Each oHierTmp As Microsoft.AnalysisServices.AdomdClient.Hierarchy In oDim.Hierarchies
                If oHierTmp.Name = s(i) Then
                    oHier = oHierTmp
                    Exit For
                End If
            Next
            i = i - 1
        End If
        If i = 0 Then Return oHier

        For Each oLevTmp As Microsoft.AnalysisServices.AdomdClient.Level In oHier.Levels
            If oLevTmp.Name = s(i) Then
                oLev = oLevTmp
                Exit For
            End If
        Next
        i = i - 1
        If i = 0 Then Return oLev

        For Each oMemberTmp As Microsoft.AnalysisServices.AdomdClient.Member In oLev.GetMembers
            If oMemberTmp.Name = s(i) OrElse oMemberTmp.UniqueName = s(i) Then
                oMember = oMemberTmp
                Exit For
            End If
        Next
        i = i - 1
        If i = 0 Then Return oMember

        While Not i = 0
            For Each oChild As Microsoft.AnalysisServices.AdomdClient.Member In oMember.GetChildren
                ' Child members are matched on UniqueName, not Name, so s(i) must hold the unique
                ' name at this depth.
                If oChild.UniqueName = s(i) Then
                    oMember = oChild
                    Exit For
                End If
            Next
            i = i - 1
        End While

        Return oMember


    End Function

End Module
