''' <summary>
''' This is a helper class for adding a un-repetitive click event for MTPs (ToolStrip, MenuStrip, ContextMenuStrip) and its items...
''' </summary>
''' <remarks>This class will automatically add a click event, including the SubClickEvents to every item you pass over. It will ignore what you specify.</remarks>
Public Class ClsMTPClicker

    ''' <summary>
    ''' This event arguement allows you to manage all click events within MTP objects in a central way. The senderName corresponds senders name attribute.
    ''' </summary>
    ''' <param name="sender">Often used as an Object, this variable containts the object that sended the click event</param>
    ''' <param name="e">A blank EventArgs</param>
    ''' <param name="senderName">A string that corresponds with the sender's name attribute. If the sender is something else expect string.empty</param>
    Public Event ItemClick(ByVal sender As Object, ByVal e As System.EventArgs, ByVal senderName As String)


    ''' <summary>
    ''' You will pass an object (mostly a ToolStrip or ContextMenuStrip) and a string with all the items that can be ignored
    ''' </summary>
    ''' <param name="ObjMTP">NEEDED: You have to pass over an object (mostly a ToolStrip or ContextMenuStrip)</param>
    ''' <param name="IgnoredNameList">If neccessary, you pass a string (seperated by ",") over with the names you want to ignore</param>
    ''' <remarks>To work, a object has to have the "name" attribute. Other attributes won't work!</remarks>
    Public Sub AddClickHandler(ByVal ObjMTP As Object, Optional ByVal IgnoredNameList As String = "")

        'below you see that I define a few objects for the different use of ObjMTP
        Dim IntIndex, IntIndex_Second As Integer
        Dim ObjTempo As Object
        Dim ObjTempMenu As MenuStrip = Nothing
        Dim ObjTempStrip As ToolStrip = Nothing
        Dim ObjTempoMenuItem As ToolStripMenuItem
        Dim ObjTempButton As ToolStripButton
        Dim ObjTempDropDownButton As ToolStripDropDownButton
        Dim ObjTempContextMenu As ContextMenuStrip = Nothing
        'end of object definition

        ObjTempoMenuItem = Nothing
        ObjTempButton = Nothing
        ObjTempDropDownButton = Nothing
        ' TypeName returns the exact runtime class name, so classes derived from these controls
        ' match no case and the call does nothing. ContextMenuStrip and MenuStrip derive from
        ' ToolStrip but report their own names, so each reaches only its own branch. Passing
        ' Nothing or any other object also does nothing.
        Select Case TypeName(ObjMTP) 'here I pick the right object
            Case TypeName(New MenuStrip) : ObjTempMenu = CType(ObjMTP, MenuStrip)
            Case TypeName(New ToolStrip) : ObjTempStrip = CType(ObjMTP, ToolStrip)
            Case TypeName(New ContextMenuStrip) : ObjTempContextMenu = CType(ObjMTP, ContextMenuStrip)
        End Select

        If Not ObjTempMenu Is Nothing Then 'if dealout object is a MenuStrip
            ' An empty Items collection gives an upper bound of -1, so the loop body never runs.
            For IntIndex = 0 To ObjTempMenu.Items.Count - 1 'Loop through every item that's "child" of the MTP
                ObjTempo = ObjTempMenu.Items.Item(IntIndex)
                Select Case TypeName(ObjTempo) 'will fire up the respective function
                    Case TypeName(New ToolStripMenuItem) : ObjTempoMenuItem = CType(ObjTempo, ToolStripMenuItem)
                        ' The name is checked here and again at the leaf inside
                        ' AddMenuItemClickHandler. A top-level item that has no subitems goes
                        ' through that same leaf path.
                        If Not IsIgnored(ObjTempoMenuItem.Name, IgnoredNameList) Then AddMenuItemClickHandler(ObjTempoMenuItem, IgnoredNameList)
                    Case Else : 'other items
                End Select
            Next
        End If

        If Not ObjTempStrip Is Nothing Then 'if dealout object is a ToolStrip
            For IntIndex = 0 To ObjTempStrip.Items.Count - 1 'Loop through every item that's "child" of the MTP
                ObjTempo = ObjTempStrip.Items.Item(IntIndex)
                Select Case TypeName(ObjTempo) 'will fire up the respective function
                    Case TypeName(New ToolStripButton) : ObjTempButton = CType(ObjTempo, ToolStripButton)
                        ' AddHandler does not check for an existing registration, so calling
                        ' AddClickHandler twice on the same strip raises ItemClick twice per
                        ' click.
                        If Not IsIgnored(ObjTempButton.Name, IgnoredNameList) Then AddHandler ObjTempButton.Click, AddressOf TheItemClick
                    ' The drop-down button itself gets no handler and its own name is not checked
                    ' against the ignore list. Only its ToolStripMenuItem children are wired,
                    ' recursively.
                    Case TypeName(New ToolStripDropDownButton) : ObjTempDropDownButton = CType(ObjTempo, ToolStripDropDownButton)
                        For IntIndex_Second = 0 To ObjTempDropDownButton.DropDownItems.Count - 1
                            ObjTempo = ObjTempDropDownButton.DropDownItems.Item(IntIndex_Second)
                            Select Case TypeName(ObjTempo) 'will fire up the respective function
                                Case TypeName(New ToolStripMenuItem) : ObjTempoMenuItem = CType(ObjTempo, ToolStripMenuItem)
                                    If Not IsIgnored(ObjTempoMenuItem.Name, IgnoredNameList) Then AddMenuItemClickHandler(ObjTempoMenuItem, IgnoredNameList)
                                Case Else : 'other items
                            End Select
                        Next
                    Case Else : 'other items
                End Select
            Next
        End If

        If Not ObjTempContextMenu Is Nothing Then 'if dealout object is a ContextMenuStrip
            For IntIndex = 0 To ObjTempContextMenu.Items.Count - 1 'Loop through every item that's "child" of the MTP
                ObjTempo = ObjTempContextMenu.Items.Item(IntIndex)
                Select Case TypeName(ObjTempo) 'will fire up the respective function
                    Case TypeName(New ToolStripMenuItem) : ObjTempoMenuItem = CType(ObjTempo, ToolStripMenuItem)
                        If Not IsIgnored(ObjTempoMenuItem.Name, IgnoredNameList) Then AddMenuItemClickHandler(ObjTempoMenuItem, IgnoredNameList)
                    Case Else : 'other items
                End Select
            Next
        End If

    End Sub

    ''' <summary>
    ''' Recurses once per submenu level, so the depth of the call chain equals the nesting depth of
    ''' the menu.
    ''' </summary>
    Private Sub AddMenuItemClickHandler(ByVal ObjParent As ToolStripMenuItem, Optional ByVal IgnoredNameList As String = "")
        'below you see that I define a few objects for the different use of ObjParent
        Dim IntIndex As Integer
        Dim ObjTempo As Object
        Dim ObjTempo_Child As ToolStripMenuItem = Nothing
        ' ObjTempo starts as the parent so the leaf branch below can test it by type. In the
        ' branch with subitems it is reassigned to each child in turn.
        ObjTempo = ObjParent 'Set the for Ignore needed variable in the primary state - The according function will adapt it
        ' Only leaf menu items get the handler. An item with subitems is never wired itself, so
        ' clicking a parent that opens a submenu raises no ItemClick.
        If ObjParent.DropDownItems.Count <= 0 Then 'Scenario 1: There are no subitems - Add the clickevent if not ignored
            Select Case TypeName(ObjTempo)
                Case TypeName(New ToolStripMenuItem) : ObjTempo_Child = CType(ObjTempo, ToolStripMenuItem)
                    If Not IsIgnored(ObjTempo_Child.Name, IgnoredNameList) Then AddHandler ObjTempo_Child.Click, AddressOf TheItemClick
            End Select
        Else 'Scenario 2: There are subitems - Call this function again (recursive call) to check them (and again if there are necessary)
            For IntIndex = 0 To ObjParent.DropDownItems.Count - 1 'Loop through every item that's "child" of the MTP
                ObjTempo = ObjParent.DropDownItems.Item(IntIndex)
                Select Case TypeName(ObjTempo) 'will fire up the respective function
                    ' An ignored item here stops the recursion, so its whole subtree stays
                    ' unwired. Non-menu children such as separators are skipped.
                    Case TypeName(New ToolStripMenuItem) : ObjTempo_Child = CType(ObjTempo, ToolStripMenuItem) : If Not IsIgnored(ObjTempo_Child.Name, IgnoredNameList) Then AddMenuItemClickHandler(ObjTempo_Child, IgnoredNameList)
                    Case Else : 'other items
                End Select
            Next
        End If
    End Sub

    ''' <summary>
    ''' You will pass the object again with its "children" - click events will be removed
    ''' </summary>
    ''' <param name="ObjMTP">NEEDED: You have to pass over an object (mostly a ToolStrip or ContextMenuStrip)</param>
    ''' <param name="IgnoredNameList">If neccessary, you pass a string (seperated by ",") over with the names you want to ignore</param>
    ''' <remarks>To work, a object has to have the "name" attribute. Other attributes won't work!</remarks>
    Public Sub RemoveClickHandler(ByVal ObjMTP As Object, Optional ByVal IgnoredNameList As String = "")
        'below you see that I define a few objects for the different use of ObjMTP
        Dim IntIndex, IntIndex_Second As Integer
        Dim ObjTempo As Object
        Dim ObjTempMenu As MenuStrip = Nothing
        Dim ObjTempStrip As ToolStrip = Nothing
        Dim ObjTempoMenuItem As ToolStripMenuItem
        Dim ObjTempButton As ToolStripButton
        Dim ObjTempDropDownButton As ToolStripDropDownButton
        Dim ObjTempContextMenu As ContextMenuStrip = Nothing
        'end of object definition

        ObjTempoMenuItem = Nothing
        ObjTempButton = Nothing
        ObjTempDropDownButton = Nothing
        Select Case TypeName(ObjMTP) 'here I pick the right object
            Case TypeName(New MenuStrip) : ObjTempMenu = CType(ObjMTP, MenuStrip)
            Case TypeName(New ToolStrip) : ObjTempStrip = CType(ObjMTP, ToolStrip)
            Case TypeName(New ContextMenuStrip) : ObjTempContextMenu = CType(ObjMTP, ContextMenuStrip)
        End Select

        If Not ObjTempMenu Is Nothing Then 'if dealout object is a MenuStrip
            For IntIndex = 0 To ObjTempMenu.Items.Count - 1 'Loop through every item that's "child" of the MTP
                ' Walks the same tree as AddClickHandler, so only items that were wired there lose
                ' a handler here.
                ObjTempo = ObjTempMenu.Items.Item(IntIndex)
                Select Case TypeName(ObjTempo) 'will fire up the respective function
                    Case TypeName(New ToolStripMenuItem) : ObjTempoMenuItem = CType(ObjTempo, ToolStripMenuItem)
                        If Not IsIgnored(ObjTempoMenuItem.Name, IgnoredNameList) Then RemoveMenuItemClickHandler(ObjTempoMenuItem, IgnoredNameList)
                    Case Else : 'other items
                End Select
            Next
        End If

        If Not ObjTempStrip Is Nothing Then 'if dealout object is a ToolStrip
            For IntIndex = 0 To ObjTempStrip.Items.Count - 1 'Loop through every item that's "child" of the MTP
                ObjTempo = ObjTempStrip.Items.Item(IntIndex)
                Select Case TypeName(ObjTempo) 'will fire up the respective function
                    Case TypeName(New ToolStripButton) : ObjTempButton = CType(ObjTempo, ToolStripButton)
                        ' RemoveHandler drops one matching registration per call and does nothing
                        ' if none is attached. Pass the same ignore list used when adding; items
                        ' ignored here keep their handler.
                        If Not IsIgnored(ObjTempButton.Name, IgnoredNameList) Then RemoveHandler ObjTempButton.Click, AddressOf TheItemClick
                    Case TypeName(New ToolStripDropDownButton) : ObjTempDropDownButton = CType(ObjTempo, ToolStripDropDownButton)
                        For IntIndex_Second = 0 To ObjTempDropDownButton.DropDownItems.Count - 1
                            ObjTempo = ObjTempDropDownButton.DropDownItems.Item(IntIndex_Second)
                            Select Case TypeName(ObjTempo) 'will fire up the respective function
                                Case TypeName(New ToolStripMenuItem) : ObjTempoMenuItem = CType(ObjTempo, ToolStripMenuItem)
                                    If Not IsIgnored(ObjTempoMenuItem.Name, IgnoredNameList) Then RemoveMenuItemClickHandler(ObjTempoMenuItem, IgnoredNameList)
                                Case Else : 'other items
                            End Select
                        Next
                    Case Else : 'other items
                End Select
            Next
        End If


        If Not ObjTempContextMenu Is Nothing Then 'if dealout object is a ContextMenuStrip
            For IntIndex = 0 To ObjTempContextMenu.Items.Count - 1 'Loop through every item that's "child" of the MTP
                ObjTempo = ObjTempContextMenu.Items.Item(IntIndex)
                Select Case TypeName(ObjTempo) 'will fire up the respective function
                    Case TypeName(New ToolStripMenuItem) : ObjTempoMenuItem = CType(ObjTempo, ToolStripMenuItem)
                        If Not IsIgnored(ObjTempoMenuItem.Name, IgnoredNameList) Then RemoveMenuItemClickHandler(ObjTempoMenuItem, IgnoredNameList)
                    Case Else : 'other items
                End Select
            Next
        End If

    End Sub

    Private Sub RemoveMenuItemClickHandler(ByVal ObjParent As ToolStripMenuItem, Optional ByVal IgnoredNameList As String = "")
        'below you see that I define a few objects for the different use of ObjParent
        Dim IntIndex As Integer
        Dim ObjTempo As Object
        Dim ObjTempo_Child As ToolStripMenuItem = Nothing
        ObjTempo = ObjParent 'Set the for Ignore needed variable in the primary state - The according function will adapt it
        If ObjParent.DropDownItems.Count <= 0 Then 'Scenario 1: There are no subitems - Remove the clickevent if not ignored
            Select Case TypeName(ObjTempo)
                Case TypeName(New ToolStripMenuItem) : ObjTempo_Child = CType(ObjTempo, ToolStripMenuItem)
                    If Not IsIgnored(ObjTempo_Child.Name, IgnoredNameList) Then RemoveHandler ObjTempo_Child.Click, AddressOf TheItemClick
            End Select
        Else 'Scenario 2: There are subitems - Call this function again (recursive call) to check them (and again if there are necessary)
            For IntIndex = 0 To ObjParent.DropDownItems.Count - 1 'Loop through every item that's "child" of the MTP
                ObjTempo = ObjParent.DropDownItems.Item(IntIndex)
                Select Case TypeName(ObjTempo) 'will fire up the respective function
                    ' An ignored parent is skipped here as well, so handlers added under it stay
                    ' attached.
                    Case TypeName(New ToolStripMenuItem) : ObjTempo_Child = CType(ObjTempo, ToolStripMenuItem) : If Not IsIgnored(ObjTempo_Child.Name, IgnoredNameList) Then RemoveMenuItemClickHandler(ObjTempo_Child, IgnoredNameList)
                    Case Else : 'other items
                End Select
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handlers are attached only to exact ToolStripMenuItem and ToolStripButton instances, so one
    ''' of the two cases below always sets the name. The empty-string default covers any other
    ''' sender type.
    ''' </summary>
    Private Sub TheItemClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim WhichName As String = ""
        Select Case TypeName(sender)
            Case TypeName(New ToolStripMenuItem) : WhichName = CType(sender, ToolStripMenuItem).Name
            Case TypeName(New ToolStripButton) : WhichName = CType(sender, ToolStripButton).Name
        End Select
        ' The event is raised with the original sender and EventArgs unchanged, and only the name
        ' is added.
        RaiseEvent ItemClick(sender, e, WhichName)
    End Sub

    Private Function IsIgnored(ByVal ObjName As String, Optional ByVal IgnoredNameList As String = "") As Boolean
        IsIgnored = False
        ' An empty list means nothing is ignored, and InStr is skipped entirely.
        If Not IgnoredNameList = "" Then
            ' Wrapping both the list and the name in commas forces whole-entry matches: for
            ' "btnA,btnB" the text searched is ",btnA,btnB,", so "btnB" matches but "btn" does
            ' not. CompareMethod.Text makes the match case-insensitive. Trim only strips the ends
            ' of the whole list, so "btnA, btnB" stores ", btnB," and "btnB" is not found; write
            ' the list without spaces.
            If InStr("," & Trim(IgnoredNameList) & ",", "," & ObjName & ",", CompareMethod.Text) > 0 Then
                IsIgnored = True
            End If
        End If
    End Function

End Class
