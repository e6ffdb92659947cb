Imports System
Imports System.ComponentModel

Namespace EasyIDE.Services
'~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
' The Name Creation Service.
'~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
' This service is used to provide valid names
' for new objects to be added to a container.
'~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
Public Class NameCreationService
    Implements System.ComponentModel.Design.Serialization.INameCreationService
    ''' <summary>
    ''' Shared across all instances. It holds the name from the most recent call and is overwritten
    ''' every time.
    ''' </summary>
    Public Shared rp_designname As String
    '========================
    ' CreateName
    '========================
    ' Creates a default unique name for this type of object.
    '========================
    Public birptweb As New public_rpt.PowerbiRptWeb
    ''' <summary>
    ''' The five rp_ types are always named by generateobname with a fixed per-type number,
    ''' whichever branch runs. The suffix arithmetic only affects other types.
    ''' </summary>
    Public Function CreateName(ByVal container As System.ComponentModel.IContainer, ByVal type As System.Type) As String Implements System.ComponentModel.Design.Serialization.INameCreationService.CreateName

        If container Is Nothing Then Return Nothing

        'Get the list of components in the container
        Dim components As System.ComponentModel.ComponentCollection = container.Components

        Dim maxNumber As Integer = 0
        Dim maxCurrent As Integer = 0
        Dim count As Integer = 0

        'Look for components of type type
        'And find the highest number appended to it.
        ' Accumulate the count of such components along the way.
        For i As Integer = 0 To components.Count - 1
            Dim comp As System.ComponentModel.IComponent = components(i)
            Dim o As Object = comp
            ' Only exact type matches are counted. Instances of derived types are ignored.
            If o.GetType() Is type Then

                count = count + 1    ' All components of this type are counted

                ' Assumes every component in the container is sited.
                Dim name As String = comp.Site.Name
                If name.StartsWith(type.Name) Then
                    Dim n As Integer
                    ' Names whose text after the type name is not an integer, including a bare
                    ' type name, take no part in the suffix search.
                    If Integer.TryParse(name.Substring(type.Name.Length), n) Then
                        'If the number is less than the last, 
                        'assume that slots are being filled
                        'otherwise count on the index increasing.
                        If (n < maxNumber OrElse maxNumber = 0) Then maxNumber = n
                        ' maxNumber ends up as the smallest suffix found and maxCurrent as the
                        ' largest. Zero means none has been found yet.
                        If (n > maxCurrent OrElse maxCurrent = 0) Then maxCurrent = n
                    End If
                End If
            End If
        Next i

        If count = 0 Then
            If type.Name = "rp_gauge" Then
                rp_designname = birptweb.generateobname(PowerbiRptModify.public_gaugepanelname, 3)
            ElseIf type.Name = "rp_chart" Then
                rp_designname = birptweb.generateobname(PowerbiRptModify.public_chartname, 4)
            ElseIf type.Name = "rp_tablix" Then
                rp_designname = birptweb.generateobname(PowerbiRptModify.public_tablixname, 2)
            ElseIf type.Name = "rp_image" Then
                rp_designname = birptweb.generateobname(PowerbiRptModify.public_imagename, 5)
            ElseIf type.Name = "rp_textbox" Then
                rp_designname = birptweb.generateobname(PowerbiRptModify.public_textboxname, 1)
            Else
                rp_designname = type.Name & "1"
            End If

            Return rp_designname

        ElseIf maxNumber > 1 Then
            If type.Name = "rp_gauge" Then
                rp_designname = birptweb.generateobname(PowerbiRptModify.public_gaugepanelname, 3)
            ElseIf type.Name = "rp_chart" Then
                rp_designname = birptweb.generateobname(PowerbiRptModify.public_chartname, 4)
            ElseIf type.Name = "rp_tablix" Then
                rp_designname = birptweb.generateobname(PowerbiRptModify.public_tablixname, 2)
            ElseIf type.Name = "rp_image" Then
                rp_designname = birptweb.generateobname(PowerbiRptModify.public_imagename, 5)
            ElseIf type.Name = "rp_textbox" Then
                rp_designname = birptweb.generateobname(PowerbiRptModify.public_textboxname, 1)
            Else
                rp_designname = type.Name & (maxNumber - 1).ToString
            End If

            Return rp_designname


        Else
            ' Suffixes 1 and 3 give maxNumber 1, so the next name takes maxCurrent + 1, which is
            ' 4. The gap at 2 is not reused.
            If type.Name = "rp_gauge" Then
                rp_designname = birptweb.generateobname(PowerbiRptModify.public_gaugepanelname, 3)
            ElseIf type.Name = "rp_chart" Then
                rp_designname = birptweb.generateobname(PowerbiRptModify.public_chartname, 4)
            ElseIf type.Name = "rp_tablix" Then
                rp_designname = birptweb.generateobname(PowerbiRptModify.public_tablixname, 2)
            ElseIf type.Name = "rp_image" Then
                rp_designname = birptweb.generateobname(PowerbiRptModify.public_imagename, 5)
            ElseIf type.Name = "rp_textbox" Then
                rp_designname = birptweb.generateobname(PowerbiRptModify.public_textboxname, 1)
            Else
                rp_designname = type.Name & (maxCurrent + 1).ToString
            End If

            Return rp_designname
        End If
    End Function

    '========================
    ' IsValidName
    '========================
    ' Determines whether a new name is valid
    ' Identifier rules.
    '========================
    Public Function IsValidName(ByVal name As String) As Boolean Implements System.ComponentModel.Design.Serialization.INameCreationService.IsValidName

        'Verify that the name is nonempty and that
        'the first character is a letter or underscore.
        If name Is Nothing OrElse name.Length = 0 Then Return False

        ' Char.IsLetter accepts non-ASCII letters as well, so names in Chinese characters pass.
        If Not Char.IsLetter(name(0)) AndAlso name(0) <> ChrW(95) Then Return False
        'Examine the remaining characters in the string.
        For Each c As Char In name
            ' The loop checks the first character again as well. Digits are only accepted after
            ' it.
            If Not Char.IsLetterOrDigit(c) AndAlso c <> ChrW(95) Then Return False
        Next c

        'If all test pass, return true.
        Return True
    End Function

    '========================
    ' ValidateName
    '========================
    ' Verifies that a new name is valid
    ' Identifier rules.
    '========================
    Public Sub ValidateName(ByVal name As String) Implements System.ComponentModel.Design.Serialization.INameCreationService.ValidateName

        'Verify that the name is acceptable.
        If Not (IsValidName(name)) Then
            ' Raises a plain Exception whose message starts with the prefix shown, so callers must
            ' catch Exception.
            Throw New System.Exception("无效的名称:" + name)
        End If
        ' Name is OK, fall through.
    End Sub
End Class
End Namespace
'EOF
