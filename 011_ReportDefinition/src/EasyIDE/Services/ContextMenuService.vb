Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing
Imports System.Windows.Forms

Namespace EasyIDE.Services
'~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
' Context Menu Service.
'~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
' This service allows creating menus.
' Typically, commands are merged into menus 
' based on the command derived from the current
' localtion of the click.
' Designers can add new commands to the menus
' using the provided functions.
'~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
Public Class ContextMenuService
    Implements System.ComponentModel.Design.IMenuCommandService
    ''' <summary>
    ''' The active design surface supplies the designer host and the selection service used below.
    ''' </summary>
    Friend _manager As System.ComponentModel.Design.DesignSurfaceManager
    Private _contextMenu As ContextMenuStrip
    ''' <summary>
    ''' Commands keyed by CommandID, which compares by GUID and numeric ID.
    ''' </summary>
    Private _menuCommands As Hashtable

    '========================
    ' ContextMenuService
    '========================
    ' Common base class provides the container control.
    '========================
    Public Sub New(ByVal manager As System.ComponentModel.Design.DesignSurfaceManager)

        _manager = manager
        _menuCommands = New Hashtable()
    End Sub

    '========================
    ' Function ReBuildMenu
    '========================
    ' Does a simple rebuild of the context menu.
    ' Commands were added through the AddCommand function.
    ' Verbs were added through the AddVerb function.
    ' These can both come from the default container 
    ' or be added to the context menu based on the
    ' current selected control.
    '========================
    Public Sub ReBuildMenu()

        'Create the menu object.
        If _contextMenu Is Nothing Then
            ' Created once, so the click handler is attached only once even though the menu is
            ' rebuilt on every show.
            _contextMenu = New ContextMenuStrip()

            'Connect the click handler.
            AddHandler _contextMenu.ItemClicked, AddressOf _contextMenu_ItemClicked
        End If

        'Clear out any existing menu entries.
        _contextMenu.Items.Clear()
        Dim mc As ToolStripMenuItem
        'Add in all the known commands.
        mc = CType(_contextMenu.Items.Add("剪切(&T)"), ToolStripMenuItem)
        ' The click handler dispatches on these item names, not on the localized captions.
        ' Renaming an item breaks its command.
        mc.Name = "miCut"
        mc = CType(_contextMenu.Items.Add("复制(&C)"), ToolStripMenuItem)
        mc.Name = "miCopy"
        mc = CType(_contextMenu.Items.Add("粘贴(&P)"), ToolStripMenuItem)
        mc.Name = "miPaste"
        mc = CType(_contextMenu.Items.Add("删除(&D)"), ToolStripMenuItem)
        mc.Name = "miDelete"
        mc.ShortcutKeys = Keys.Delete

    End Sub

    '========================
    ' AddDesignerActions
    '========================
    ' Adds actions to the menu for the currently
    ' selected component.
    '========================
    Private Sub AddDesignerActions()

        ' Assumes an active design surface that provides both services. No null check is made
        ' here.
        Dim host As System.ComponentModel.Design.IDesignerHost = CType(_manager.ActiveDesignSurface.GetService(GetType(System.ComponentModel.Design.IDesignerHost)), System.ComponentModel.Design.IDesignerHost)

        'Get the primary selected component.
        Dim selService As System.ComponentModel.Design.ISelectionService = TryCast(_manager.ActiveDesignSurface.GetService(GetType(System.ComponentModel.Design.ISelectionService)), System.ComponentModel.Design.ISelectionService)
        Dim obj As System.ComponentModel.IComponent = TryCast(selService.PrimarySelection, System.ComponentModel.IComponent)

        'Get the Designer for this component.
        Dim dc As System.ComponentModel.Design.IDesigner = host.GetDesigner(obj)
        'Do we have a ComponentDesigner?
        If TypeOf dc Is ComponentDesigner Then
            Dim mydc As ComponentDesigner = CType(dc, ComponentDesigner)

            'Iterate it's designer actions.
            For Each myActionList As DesignerActionList In mydc.ActionLists
                For Each myActionItem As DesignerActionItem In myActionList.GetSortedActionItems()

                    'We need a DesignerActionMethodItem to add to the
                    'context menu.
                    If TypeOf myActionItem Is DesignerActionMethodItem Then
                        Dim myAction As System.ComponentModel.Design.DesignerActionMethodItem = CType(myActionItem, System.ComponentModel.Design.DesignerActionMethodItem)

                        'Only show the actions that are marked to be
                        'included as designer verbs.
                        If myAction.IncludeAsDesignerVerb Then
                            Dim mi As ToolStripMenuItem = DirectCast(_contextMenu.Items.Add(myAction.DisplayName), ToolStripMenuItem)
                            mi.ToolTipText = myAction.Description
                            ' Action items get no Name, so clicks on them fall through to the
                            ' handler's Else branch. The Tag carries the action to invoke.
                            mi.Tag = myAction
                        End If
                    End If
                Next
            Next
        End If
    End Sub


    '========================
    ' _contextMenu_ItemClicked
    '========================
    ' Handles context-menu commands.
    ' Directs callbacks from the context menu to members inside
    ' the container control.
    '========================
    Private Sub _contextMenu_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs)

        'Get the id of the command selected.
        Dim commandId As String = e.ClickedItem.Name

        'For standard commands, proxy the calls
        'in the control.
        If commandId = "miCut" Then
            ' GlobalInvoke returns False when no command is registered for the ID. That result is
            ' ignored, so the click does nothing.
            GlobalInvoke(System.ComponentModel.Design.StandardCommands.Cut)
        ElseIf commandId = "miCopy" Then
            GlobalInvoke(System.ComponentModel.Design.StandardCommands.Copy)
        ElseIf commandId = "miPaste" Then
            GlobalInvoke(System.ComponentModel.Design.StandardCommands.Paste)
        ElseIf commandId = "miDelete" Then
            GlobalInvoke(System.ComponentModel.Design.StandardCommands.Delete)
        Else
            'This is a dynamically added designer action, invoke it.
            Dim myAction As System.ComponentModel.Design.DesignerActionMethodItem = CType(e.ClickedItem.Tag, System.ComponentModel.Design.DesignerActionMethodItem)
            myAction.Invoke()
        End If
    End Sub

    '========================
    ' AddCommand
    '========================
    ' Hook up in IMenuCommandService for adding
    ' standard menu commands to the menu.
    '========================
    Public Sub AddCommand(ByVal command As System.ComponentModel.Design.MenuCommand) Implements System.ComponentModel.Design.IMenuCommandService.AddCommand

        ' A duplicate CommandID is ignored, so the first registered command is the one kept.
        If Me.FindCommand(command.CommandID) Is Nothing Then _menuCommands(command.CommandID) = command
    End Sub

    '========================
    ' AddVerb
    '========================
    ' Designer verbs should puke.
    '========================
    Public Sub AddVerb(ByVal verb As System.ComponentModel.Design.DesignerVerb) Implements System.ComponentModel.Design.IMenuCommandService.AddVerb

        ' Verbs reach the menu through designer action items and the Verbs property instead.
        Throw New Exception("The method or operation is not implemented.")
    End Sub

    '========================
    ' FindCommand
    '========================
    ' Retrieve a command from the menu collection.
    '========================
    Public Function FindCommand(ByVal commandID As System.ComponentModel.Design.CommandID) As System.ComponentModel.Design.MenuCommand Implements System.ComponentModel.Design.IMenuCommandService.FindCommand

        ' A missing key makes the Hashtable return Nothing, so lookups never throw.
        Return TryCast(_menuCommands(commandID), MenuCommand)
    End Function

    '========================
    ' GlobalInvoke
    '========================
    ' Invokes from the global context.
    '========================
    Public Function GlobalInvoke(ByVal commandID As System.ComponentModel.Design.CommandID) As Boolean Implements System.ComponentModel.Design.IMenuCommandService.GlobalInvoke

        Dim ret As Boolean = False
        Dim mc As MenuCommand = Me.FindCommand(commandID)
        If Not (mc Is Nothing) Then
            mc.Invoke()
            ret = True
        End If
        Return ret
    End Function

    '========================
    ' RemoveCommand
    '========================
    ' Removes commands from the menu implementation.
    '========================
    Public Sub RemoveCommand(ByVal command As System.ComponentModel.Design.MenuCommand) Implements System.ComponentModel.Design.IMenuCommandService.RemoveCommand
    End Sub

    '========================
    ' RemoveVerb
    '========================
    ' Designer verbs should puke.
    '========================
    Public Sub RemoveVerb(ByVal verb As System.ComponentModel.Design.DesignerVerb) Implements System.ComponentModel.Design.IMenuCommandService.RemoveVerb

        Throw New Exception("The method or operation is not implemented.")
    End Sub

    '========================
    ' ShowContextMenu
    '========================
    ' Displays the context menu.
    '========================
    Public Sub ShowContextMenu(ByVal menuID As System.ComponentModel.Design.CommandID, ByVal x As Integer, ByVal y As Integer) Implements System.ComponentModel.Design.IMenuCommandService.ShowContextMenu

        ' The rebuild clears the menu first, so designer actions must be appended after it. menuID
        ' is not used, so every request gets the same menu, placed at screen coordinates x, y.
        ReBuildMenu()
        AddDesignerActions()

        'Show the menu.
        _contextMenu.Show(New Point(x, y))
    End Sub

    '========================
    ' Verbs
    '========================
    ' Retrieves the designer verbs from the 
    ' current selected component.
    '========================
    Public ReadOnly Property Verbs() As System.ComponentModel.Design.DesignerVerbCollection Implements System.ComponentModel.Design.IMenuCommandService.Verbs
        Get
            ' Stays empty when nothing is selected or the selection has no designer.
            Dim ret As New System.ComponentModel.Design.DesignerVerbCollection()

            Dim selService As System.ComponentModel.Design.ISelectionService = TryCast(_manager.ActiveDesignSurface.GetService(GetType(System.ComponentModel.Design.ISelectionService)), System.ComponentModel.Design.ISelectionService)
            Dim component As System.ComponentModel.IComponent = TryCast(selService.PrimarySelection, System.ComponentModel.IComponent)

            If component IsNot Nothing Then
                'Include the designer verbs.
                Dim host As System.ComponentModel.Design.IDesignerHost = CType(_manager.ActiveDesignSurface.GetService(GetType(System.ComponentModel.Design.IDesignerHost)), System.ComponentModel.Design.IDesignerHost)
                Dim designer As System.ComponentModel.Design.IDesigner = host.GetDesigner(component)
                If designer IsNot Nothing Then
                    ' Verbs come straight from the selected component's designer and do not depend
                    ' on registered commands.
                    ret.AddRange(designer.Verbs)
                End If
            End If

            Return ret
        End Get
    End Property
End Class
End Namespace
'EOF
