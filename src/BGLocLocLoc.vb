' Builds a "&Window" menu on a form's MainMenu and carries out its commands: centering, arranging
' MDI children, preset sizes, filling a work-area edge and moving to a work-area corner.
' BuildWindowMenu must run first, because it stores the form and menu in the shared fields, adds
' only the submenus its flags ask for, and wires the Click and Select handlers. Each time the
' Window menu or one of its submenus is selected, a Select handler re-checks the form's position,
' size and state and sets each item's Enabled flag. Every handler identifies the chosen item by
' comparing its Text with the caption constants or the sDock/sFullScreen properties, so the
' captions also serve as command keys.
Option Explicit On
Imports System.Windows.Forms

Public Class BGLocLocLoc

    ''' <summary>
    ''' The form that every handler and IsCentered, IsCentered32 and WindowItemSize act on. Only
    ''' BuildWindowMenu sets it, so an instance serves the form from its latest BuildWindowMenu
    ''' call; Dock and Corner act on their own frm argument instead.
    ''' </summary>
    Private mfrm As Form
    ''' <summary>
    ''' The menu bar passed to BuildWindowMenu; the Window item is appended to its MenuItems.
    ''' </summary>
    Private mmnu As MainMenu

    ''' <summary>
    ''' BuildWindowMenu compares each flag only with its own enum's Build member. Arrange and Size
    ''' use Build = 0, while Dock and Corner use Build = -1, so a raw True (-1) builds Fill and
    ''' Corner but not Arrange or Size.
    ''' </summary>
    Public Enum eWinBuildArrange
        Build = 0
        NoBuild = -1
    End Enum
    Public Enum eWinBuildSize
        Build = 0
        NoBuild = -1
    End Enum
    Public Enum eWinBuildDock
        Build = -1
        NoBuild = 0
    End Enum
    Public Enum eWinBuildCorner
        Build = -1
        NoBuild = 0
    End Enum
    Private Enum eDock
        eLeft = 1
        eRight = 2
        eTop = 3
        eBottom = 4
    End Enum
    Private Enum eCorner
        eUpperLeft = 1
        eUpperRight = 2
        eBottomLeft = 3
        eBottomRight = 4
    End Enum

    ''' <summary>
    ''' Menu captions, where the &amp; marks the access-key letter. The handlers match items against
    ''' these exact strings, so editing one changes both the text shown and the key its click is
    ''' dispatched on.
    ''' </summary>
    Private Const mcsWinWindow As String = "&Window"
    Private Const mcsWinCenter As String = "&Center"
    Private Const mcsWinOnScreen As String = "On &Screen"
    Private Const mcsWinInDesktop As String = "In &Desktop"

    Private Const mcsWinArrange As String = "&Arrange"
    Private Const mcsWinTileHorizontal As String = "Tile &Horizontally"
    Private Const mcsWinTileVertical As String = "Tile &Vertically"
    Private Const mcsWinCascade As String = "&Cascade"
    Private Const mcsWinArrangeIcons As String = "Arrange &Icons"

    Private Const mcsDock As String = "&Fill"
    Private Const mcsCorner As String = "&Corner"
    Private Const mcsCornerTopLeft As String = "Top &Left"
    Private Const mcsCornerTopRight As String = "Top &Right"
    Private Const mcsCornerBottomLeft As String = "&Bottom Left"
    Private Const mcsCornerBottomRight As String = "Botto&m Right"

    ''' <summary>
    ''' Each size caption is paired with a width and height in BuildWindowMenu's fit checks,
    ''' SetWindowSizeMenu and WindowItemSize; a new size needs an entry in all three places.
    ''' </summary>
    Private Const mcsSize As String = "&Size"
    Private Const mcs640x480 As String = "&640x480 [VGA]"
    Private Const mcs800x600 As String = "&800x600 [SVGA]"
    Private Const mcs1024x768 As String = "1&024x768 [XVGA]"
    Private Const mcs1280x768 As String = "1280x768 [&Wide]"
    Private Const mcs1152x864 As String = "1&152x864"
    Private Const mcs1280x1024 As String = "1&280x1024"
    Private Const mcs1400x1050 As String = "1&400x1050"
    Private Const mcs1600x1200 As String = "1&600x1200"

    ''' <summary>
    ''' Always adds Center. It adds Arrange when bNoBuildArrangeMenu is Build, and Size when
    ''' bNoBuildSizeMenu is Build and 640x480 fits the work area. It adds Fill when bBuildDockMenu
    ''' is Build and Corner when bBuildCornerMenu is Build. With every default, only Center is
    ''' added.
    ''' </summary>
    Public Sub BuildWindowMenu(ByVal frm As Form, ByVal mnu As MainMenu, Optional ByVal bNoBuildArrangeMenu As eWinBuildArrange = eWinBuildArrange.NoBuild, Optional ByVal bBuildDockMenu As eWinBuildDock = eWinBuildDock.NoBuild, Optional ByVal bNoBuildSizeMenu As eWinBuildSize = eWinBuildSize.NoBuild, Optional ByVal bBuildCornerMenu As eWinBuildCorner = eWinBuildCorner.NoBuild)

        Dim itemWindow As New MenuItem
        Dim itemChildWindow As New MenuItem
        Dim itemSubChildWindow As New MenuItem
        ' These fields must be set before any handler fires, because every later event reads them.
        mfrm = frm
        mmnu = mnu

        With mmnu
            'build top-level menu
            itemWindow.Text = mcsWinWindow
            'it must be a MDI container to generate MDI children list 
            If mfrm.IsMdiContainer = True Then
                ' With MdiList set, Windows Forms lists the open MDI children in this menu after
                ' the fixed items.
                itemWindow.MdiList = True
            End If
            .MenuItems.Add(itemWindow)

            ' Index is the position the item just received in the collection, so indexing by it
            ' returns that same item; the handlers are attached through this lookup.
            With .MenuItems(itemWindow.Index)
                'add handler for populating menu
                AddHandler .Select, AddressOf WindowMenu_Select
                'add fixed items
                itemChildWindow.Text = mcsWinCenter
                ' Center is added whatever the flags are, and its click goes to
                ' WindowMenuItem_Click.
                .MenuItems.Add(itemChildWindow)
                AddHandler .MenuItems(itemChildWindow.Index).Click, AddressOf WindowMenuItem_Click

                ' All four Arrange items share one click handler that picks the layout by caption.
                ' The Select handler on the Arrange parent recomputes which of them are enabled
                ' each time it is selected.
                If bNoBuildArrangeMenu = eWinBuildArrange.Build Then
                    itemChildWindow = New MenuItem
                    itemChildWindow.Text = mcsWinArrange
                    .MenuItems.Add(itemChildWindow)
                    With .MenuItems(itemChildWindow.Index)
                        AddHandler .Select, AddressOf WindowMenuItem_Select
                        itemSubChildWindow = New MenuItem
                        itemSubChildWindow.Text = mcsWinTileHorizontal
                        .MenuItems.Add(itemSubChildWindow)
                        AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemArrange_Click
                        itemSubChildWindow = New MenuItem
                        itemSubChildWindow.Text = mcsWinTileVertical
                        .MenuItems.Add(itemSubChildWindow)
                        AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemArrange_Click
                        itemSubChildWindow = New MenuItem
                        itemSubChildWindow.Text = mcsWinCascade
                        .MenuItems.Add(itemSubChildWindow)
                        AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemArrange_Click
                        itemSubChildWindow = New MenuItem
                        itemSubChildWindow.Text = mcsWinArrangeIcons
                        .MenuItems.Add(itemSubChildWindow)
                        AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemArrange_Click
                    End With
                End If

                ' AndAlso skips the fit check when the flag is NoBuild. If even 640x480 does not
                ' fit, the whole Size submenu is omitted. Each larger size is then added only if
                ' it fits both ways: with a 1280x984 work area, 1280x768 is added but 1280x1024 is
                ' not, since 1024 > 984.
                If bNoBuildSizeMenu = eWinBuildSize.Build AndAlso SizeSupportedOnUsersScreen(glVGAWidth, glVGAHeight) Then
                    itemChildWindow = New MenuItem
                    itemChildWindow.Text = mcsSize
                    .MenuItems.Add(itemChildWindow)
                    With .MenuItems(itemChildWindow.Index)
                        AddHandler .Select, AddressOf WindowMenuItem_Select
                        itemSubChildWindow = New MenuItem
                        itemSubChildWindow.Text = mcs640x480
                        .MenuItems.Add(itemSubChildWindow)
                        AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemSize_Click
                        If SizeSupportedOnUsersScreen(ml800x600Width, ml800x600Height) Then
                            itemSubChildWindow = New MenuItem
                            itemSubChildWindow.Text = mcs800x600
                            .MenuItems.Add(itemSubChildWindow)
                            AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemSize_Click
                        End If
                        If SizeSupportedOnUsersScreen(ml1024x768Width, ml1024x768Height) Then
                            itemSubChildWindow = New MenuItem
                            itemSubChildWindow.Text = mcs1024x768
                            .MenuItems.Add(itemSubChildWindow)
                            AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemSize_Click
                        End If
                        If SizeSupportedOnUsersScreen(gl1280x768Width, gl1280x768Height) Then
                            itemSubChildWindow = New MenuItem
                            itemSubChildWindow.Text = mcs1280x768
                            .MenuItems.Add(itemSubChildWindow)
                            AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemSize_Click
                        End If
                        If SizeSupportedOnUsersScreen(ml1152x864Width, ml1152x864Height) Then
                            itemSubChildWindow = New MenuItem
                            itemSubChildWindow.Text = mcs1152x864
                            .MenuItems.Add(itemSubChildWindow)
                            AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemSize_Click
                        End If
                        If SizeSupportedOnUsersScreen(ml1280x1024Width, ml1280x1024Height) Then
                            itemSubChildWindow = New MenuItem
                            itemSubChildWindow.Text = mcs1280x1024
                            .MenuItems.Add(itemSubChildWindow)
                            AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemSize_Click
                        End If
                        If SizeSupportedOnUsersScreen(ml1400x1050Width, ml1400x1050Height) Then
                            itemSubChildWindow = New MenuItem
                            itemSubChildWindow.Text = mcs1400x1050
                            .MenuItems.Add(itemSubChildWindow)
                            AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemSize_Click
                        End If
                        If SizeSupportedOnUsersScreen(ml1600x1200Width, ml1600x1200Height) Then
                            itemSubChildWindow = New MenuItem
                            itemSubChildWindow.Text = mcs1600x1200
                            .MenuItems.Add(itemSubChildWindow)
                            AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemSize_Click
                        End If
                        ' Full Screen is always the last Size item. WindowMenuSubItemSize_Click
                        ' sends it to TB_FillDesktop32 rather than WindowItemSize.
                        itemSubChildWindow = New MenuItem
                        itemSubChildWindow.Text = sFullScreen
                        .MenuItems.Add(itemSubChildWindow)
                        AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemSize_Click
                    End With
                End If

                ' The Fill captions are read from the sDock and sFullScreen properties here, once.
                ' If a property changes later, the built items no longer match the Select Case in
                ' Dock and SetWindowDockMenu.
                If bBuildDockMenu = eWinBuildDock.Build Then
                    itemChildWindow = New MenuItem
                    itemChildWindow.Text = mcsDock
                    .MenuItems.Add(itemChildWindow)
                    With .MenuItems(itemChildWindow.Index)
                        AddHandler .Select, AddressOf WindowMenuItem_Select
                        itemSubChildWindow = New MenuItem
                        itemSubChildWindow.Text = sDockLeft
                        .MenuItems.Add(itemSubChildWindow)
                        AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemDock_Click
                        itemSubChildWindow = New MenuItem
                        itemSubChildWindow.Text = sDockRight
                        .MenuItems.Add(itemSubChildWindow)
                        AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemDock_Click
                        itemSubChildWindow = New MenuItem
                        itemSubChildWindow.Text = sDockTop
                        .MenuItems.Add(itemSubChildWindow)
                        AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemDock_Click
                        itemSubChildWindow = New MenuItem
                        itemSubChildWindow.Text = sDockBottom
                        .MenuItems.Add(itemSubChildWindow)
                        AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemDock_Click
                        itemSubChildWindow = New MenuItem
                        itemSubChildWindow.Text = sFullScreen
                        .MenuItems.Add(itemSubChildWindow)
                        AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemDock_Click
                    End With
                End If

                ' The four Corner items share WindowMenuSubItemCorner_Click, which passes the
                ' caption on to Corner.
                If bBuildCornerMenu = eWinBuildCorner.Build Then
                    itemChildWindow = New MenuItem
                    itemChildWindow.Text = mcsCorner
                    .MenuItems.Add(itemChildWindow)
                    With .MenuItems(itemChildWindow.Index)
                        AddHandler .Select, AddressOf WindowMenuItem_Select
                        itemSubChildWindow = New MenuItem
                        itemSubChildWindow.Text = mcsCornerTopLeft
                        .MenuItems.Add(itemSubChildWindow)
                        AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemCorner_Click
                        itemSubChildWindow = New MenuItem
                        itemSubChildWindow.Text = mcsCornerTopRight
                        .MenuItems.Add(itemSubChildWindow)
                        AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemCorner_Click
                        itemSubChildWindow = New MenuItem
                        itemSubChildWindow.Text = mcsCornerBottomLeft
                        .MenuItems.Add(itemSubChildWindow)
                        AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemCorner_Click
                        itemSubChildWindow = New MenuItem
                        itemSubChildWindow.Text = mcsCornerBottomRight
                        .MenuItems.Add(itemSubChildWindow)
                        AddHandler .MenuItems(itemSubChildWindow.Index).Click, AddressOf WindowMenuSubItemCorner_Click
                    End With
                End If

            End With
        End With


    End Sub

    ''' <summary>
    ''' Only the item captioned &amp;Window qualifies. Each of its children is passed to
    ''' ProcessMenuItem, which changes only the Center, Fill and Corner entries.
    ''' </summary>
    Private Sub WindowMenu_Select(ByVal sender As Object, ByVal e As System.EventArgs)

        ' If the Window menu is about to be displayed then handle 
        ' MDI Children lists if required
        Dim subItem As MenuItem
        With CType(sender, MenuItem)
            ' See if this is the "Window" menu item
            If .Text = mcsWinWindow Then
                For Each subItem In .MenuItems
                    ProcessMenuItem(subItem)
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Handles only the Center item, passing Nothing as the last argument of TB_CenterForm32.
    ''' IsCentered32 instead passes a value there and reads it back afterwards.
    ''' </summary>
    Private Sub WindowMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim itemWindow As MenuItem
        itemWindow = CType(sender, MenuItem)
        With itemWindow
            Select Case .Text
                Case mcsWinCenter
                    Call TB_CenterForm32(mfrm, 0, 0, Nothing)

            End Select
        End With

    End Sub

    ''' <summary>
    ''' Any minimized MDI child enables Arrange Icons, and any child in another state enables Tile
    ''' and Cascade. Example: two normal children and one minimized child enable all four items.
    ''' With no children, both flags stay False and all four are disabled.
    ''' </summary>
    Private Sub SetWindowArrangeMenu(ByVal m As MenuItem)

        Dim bCanCascadeOrTile As Boolean         'at least one visible window
        Dim bCanArrangeIcons As Boolean          'at least one minimized window
        Dim frm As Form
        Dim mSubItem As MenuItem

        'see if any of the child windows 
        'are in the correct state 
        For Each frm In mfrm.MdiChildren
            With frm
                'minimized windows have been minimized 
                'regardless of whether the MDI container is a 
                'status of minimized or maximized 
                If .WindowState = FormWindowState.Minimized Then
                    bCanArrangeIcons = True
                    'sizable windows may be arranged only if the 
                    'MDI container is not minimized 
                Else
                    bCanCascadeOrTile = True
                End If
            End With
        Next

        'iterate through the arrange submenu and set the 
        'enabled property for each menu sub item 
        With m
            ' Only these four captions are touched; any other item in the submenu keeps its
            ' Enabled value.
            For Each mSubItem In .MenuItems
                'set the enabled state for each of the cascade 
                'or arrangeality items appropriately. Tile and Cascade are 
                'not allowed if there are no visible windows 
                With mSubItem
                    Select Case .Text
                        Case mcsWinTileHorizontal, mcsWinTileVertical, mcsWinCascade
                            .Enabled = bCanCascadeOrTile
                        Case mcsWinArrangeIcons
                            .Enabled = bCanArrangeIcons
                    End Select
                End With
            Next
        End With
    End Sub
    ''' <summary>
    ''' In Normal state, Center is enabled unless IsCentered32 reports the form centered. Fill and
    ''' Corner are enabled there unless TB_WindowIsItAlreadyFullScreen reports the form full screen,
    ''' and all three are disabled when maximized. When minimized, neither branch runs, so Enabled
    ''' keeps its previous value.
    ''' </summary>
    Private Sub ProcessMenuItem(ByVal m As MenuItem)

        'Special processing required if this menu is 
        'an item in a the window list.

        With m
            Select Case .Text
                Case mcsWinCenter
                    If mfrm.WindowState = FormWindowState.Normal Then
                        .Enabled = Not IsCentered32()
                    ElseIf mfrm.WindowState = FormWindowState.Maximized Then
                        .Enabled = False
                    End If
                Case mcsDock, mcsCorner
                    If mfrm.WindowState = FormWindowState.Normal Then
                        .Enabled = Not (TB_WindowIsItAlreadyFullScreen(mfrm))
                    ElseIf mfrm.WindowState = FormWindowState.Maximized Then
                        .Enabled = False
                    End If
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Attached to the Arrange, Size, Fill and Corner parents. IsParent skips items without
    ''' children, and the caption then picks the routine that refreshes that submenu's Enabled
    ''' flags.
    ''' </summary>
    Private Sub WindowMenuItem_Select(ByVal sender As Object, ByVal e As System.EventArgs)
        ' If a submenu is about to be displayed then set the 
        ' Enabled state of its items appropriately.
        Dim item As MenuItem

        item = CType(sender, MenuItem)

        With item
            If .IsParent Then
                Select Case .Text
                    Case mcsWinArrange
                        SetWindowArrangeMenu(item)
                    Case mcsSize
                        SetWindowSizeMenu(item)
                    Case mcsDock
                        SetWindowDockMenu(item)
                    Case mcsCorner
                        SetWindowCornerMenu(item)
                End Select

            End If
        End With
    End Sub

    ''' <summary>
    ''' Disables a corner item only when the form already sits exactly in that corner of the work
    ''' area; bEnable is reset for each item, so every other item is re-enabled. Example: with a
    ''' work area at 0,0 sized 1280x984 and a form 400 wide, Top Right is disabled only at Left 880,
    ''' Top 0.
    ''' </summary>
    Private Sub SetWindowCornerMenu(ByVal m As MenuItem)
        Dim item As MenuItem
        Dim bEnable As Boolean
        Dim lWorkAreaHeight As Integer
        Dim lWorkAreaLeft As Integer
        Dim lWorkAreaTop As Integer
        Dim lWorkAreaWidth As Integer

        'get desktop work area excluding any reserved space, such as for Taskbar
        Call TB_GetDesktopWorkArea(lWorkAreaLeft, lWorkAreaTop, lWorkAreaWidth, lWorkAreaHeight)

        For Each item In m.MenuItems
            With item
                bEnable = True
                Select Case .Text
                    Case mcsCornerTopLeft
                        With mfrm
                            If .Left = lWorkAreaLeft And .Top = lWorkAreaTop Then
                                bEnable = False
                            End If
                        End With
                    Case mcsCornerTopRight
                        With mfrm
                            ' A right corner is reached at work-area left + width - form width,
                            ' and a bottom corner at work-area top + height - form height,
                            ' matching what Corner sets.
                            If .Left = lWorkAreaLeft + lWorkAreaWidth - .Width _
                                AndAlso .Top = lWorkAreaTop Then
                                bEnable = False
                            End If
                        End With
                    Case mcsCornerBottomLeft
                        With mfrm
                            If .Left = lWorkAreaLeft AndAlso _
                                .Top = lWorkAreaTop + lWorkAreaHeight - .Height Then
                                bEnable = False
                            End If
                        End With
                    Case mcsCornerBottomRight
                        With mfrm
                            If .Left = lWorkAreaLeft + lWorkAreaWidth - .Width _
                                AndAlso .Top = lWorkAreaTop + lWorkAreaHeight - .Height Then
                                bEnable = False
                            End If
                        End With
                End Select
            End With
            item.Enabled = bEnable
        Next
    End Sub
    ''' <summary>
    ''' An edge item is disabled when the form already touches that edge and spans the whole
    ''' work-area height (Left, Right) or width (Top, Bottom); the other dimension is not compared.
    ''' </summary>
    Private Sub SetWindowDockMenu(ByVal m As MenuItem)
        Dim item As MenuItem
        Dim bEnable As Boolean
        Dim lWorkAreaHeight As Integer
        Dim lWorkAreaLeft As Integer
        Dim lWorkAreaTop As Integer
        Dim lWorkAreaWidth As Integer

        'get desktop work area excluding any reserved space, such as for Taskbar
        Call TB_GetDesktopWorkArea(lWorkAreaLeft, lWorkAreaTop, _
            lWorkAreaWidth, lWorkAreaHeight)

        For Each item In m.MenuItems
            With item
                bEnable = True
                Select Case .Text
                    Case sDockLeft
                        With mfrm
                            If .Left = lWorkAreaLeft AndAlso .Top = lWorkAreaTop _
                                AndAlso .Height = lWorkAreaHeight Then
                                bEnable = False
                            End If
                        End With
                    Case sDockRight
                        With mfrm
                            ' Example: with a work area at 0,0 sized 1280x984 and a form 400 wide,
                            ' Right is disabled at Left 880, Top 0 and Height 984.
                            If .Left = lWorkAreaLeft + lWorkAreaWidth - .Width AndAlso _
                                .Top = lWorkAreaTop AndAlso .Height = lWorkAreaHeight Then
                                bEnable = False
                            End If
                        End With
                    Case sDockTop
                        With mfrm
                            If .Left = lWorkAreaLeft AndAlso .Top = lWorkAreaTop _
                                AndAlso .Width = lWorkAreaWidth Then
                                bEnable = False
                            End If
                        End With
                    Case sDockBottom
                        With mfrm
                            If .Left = lWorkAreaLeft AndAlso _
                                .Top = lWorkAreaTop + lWorkAreaHeight - .Height _
                                AndAlso .Width = lWorkAreaWidth Then
                                bEnable = False
                            End If
                        End With
                    ' Full Screen is disabled whenever TB_WindowIsItAlreadyFullScreen reports the
                    ' form already full screen.
                    Case sFullScreen
                        bEnable = Not (TB_WindowIsItAlreadyFullScreen(mfrm))
                End Select
                item.Enabled = bEnable
            End With
        Next
    End Sub


    ''' <summary>
    ''' Disables the preset that equals the form's current outer Width and Height. Only sizes that
    ''' fit the work area were built, so each caption here has a matching pair.
    ''' </summary>
    Private Sub SetWindowSizeMenu(ByVal m As MenuItem)
        Dim item As MenuItem
        For Each item In m.MenuItems
            With item
                'disable a size if it is the current size of the form
                Select Case .Text
                    Case mcs640x480
                        .Enabled = Not SizeIsSame(glVGAWidth, glVGAHeight)
                    Case mcs800x600
                        .Enabled = Not SizeIsSame(ml800x600Width, ml800x600Height)
                    Case mcs1024x768
                        .Enabled = Not SizeIsSame(ml1024x768Width, ml1024x768Height)
                    Case mcs1280x768
                        .Enabled = Not SizeIsSame(gl1280x768Width, gl1280x768Height)
                    Case mcs1152x864
                        .Enabled = Not SizeIsSame(ml1152x864Width, ml1152x864Height)
                    Case mcs1280x1024
                        .Enabled = Not SizeIsSame(ml1280x1024Width, ml1280x1024Height)
                    Case mcs1400x1050
                        .Enabled = Not SizeIsSame(ml1400x1050Width, ml1400x1050Height)
                    Case mcs1600x1200
                        .Enabled = Not SizeIsSame(ml1600x1200Width, ml1600x1200Height)
                    Case sFullScreen
                        .Enabled = Not (TB_WindowIsItAlreadyFullScreen(mfrm))
                End Select
            End With
        Next
    End Sub

    ''' <summary>
    ''' Returns True only when both the form's Width and its Height match; otherwise the function's
    ''' default of False is returned. The Integer form sizes widen to Long for the comparison.
    ''' </summary>
    Private Function SizeIsSame(ByVal lWidth As Long, ByVal lHeight As Long) As Boolean
        Dim lFormHeight, lFormWidth As Long
        lFormWidth = mfrm.Width
        lFormHeight = mfrm.Height
        If lFormWidth = lWidth And lFormHeight = lHeight Then
            SizeIsSame = True
        End If
    End Function


    Private Sub WindowMenuSubItemCenter_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim item As MenuItem
        item = CType(sender, MenuItem)

        Select Case item.Text
            Case mcsWinOnScreen
                Call TB_CenterForm(mfrm, 0, 0, False, Nothing)
            Case mcsWinInDesktop
                Call TB_CenterForm32(mfrm, 0, 0, Nothing)
        End Select

    End Sub

    ''' <summary>
    ''' Maps the caption to an MdiLayout and applies it to mfrm's MDI children. vLayout starts at 0,
    ''' which is MdiLayout.Cascade, so a caption that matches nothing cascades the children.
    ''' </summary>
    Private Sub WindowMenuSubItemArrange_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim item As MenuItem
        Dim vLayout As MdiLayout

        item = CType(sender, MenuItem)

        Select Case item.Text
            Case mcsWinTileHorizontal
                vLayout = MdiLayout.TileHorizontal
            Case mcsWinTileVertical
                vLayout = MdiLayout.TileVertical
            Case mcsWinCascade
                vLayout = MdiLayout.Cascade
            Case mcsWinArrangeIcons
                vLayout = MdiLayout.ArrangeIcons
        End Select
        mfrm.LayoutMdi(vLayout)
    End Sub

    ''' <summary>
    ''' Passing Nothing leaves bSkipCenter False inside WindowItemSize, so a preset size is followed
    ''' by recentering. Full Screen skips that path.
    ''' </summary>
    Public Sub WindowMenuSubItemSize_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim itemChange As MenuItem
        itemChange = CType(sender, MenuItem)

        With itemChange
            'want centering to come from Size menu and not generic Center subprocedure
            If (.Text) = sFullScreen Then
                Call TB_FillDesktop32(mfrm, Nothing)
            Else
                Call WindowItemSize(itemChange, Nothing)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Dock matches the caption against the same sDock and sFullScreen properties that gave the
    ''' items their text.
    ''' </summary>
    Public Sub WindowMenuSubItemDock_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim item As MenuItem
        item = CType(sender, MenuItem)
        Call Dock(mfrm, item.Text)

    End Sub

    ''' <summary>
    ''' Public, so a caller can dock any form by caption string without using the menu. Left and
    ''' Right keep the form's width and stretch it to the work-area height, while Top and Bottom
    ''' keep its height and stretch it to the work-area width. A string that matches nothing leaves
    ''' the form unchanged.
    ''' </summary>
    Public Sub Dock(ByVal frm As Form, ByVal sText As String)
        Dim lWorkAreaHeight As Integer
        Dim lWorkAreaLeft As Integer
        Dim lWorkAreaTop As Integer
        Dim lWorkAreaWidth As Integer
        'get desktop work area excluding any reserved space, such as for Taskbar
        Call TB_GetDesktopWorkArea(lWorkAreaLeft, lWorkAreaTop, _
            lWorkAreaWidth, lWorkAreaHeight)

        With frm
            Select Case sText
                Case sDockLeft
                    .SetBounds(lWorkAreaLeft, lWorkAreaTop, .Width, lWorkAreaHeight)
                Case sDockRight
                    ' Right edge: left = work-area left + work-area width - form width, for
                    ' example 0 + 1280 - 400 = 880.
                    .SetBounds(lWorkAreaLeft + lWorkAreaWidth - .Width, _
                    lWorkAreaTop, .Width, lWorkAreaHeight)
                Case sDockTop
                    .SetBounds(lWorkAreaLeft, lWorkAreaTop, _
                    lWorkAreaWidth, .Height)
                Case sDockBottom
                    ' Bottom edge: top = work-area top + work-area height - form height, for
                    ' example 0 + 984 - 300 = 684.
                    .SetBounds(lWorkAreaLeft, _
                    lWorkAreaTop + lWorkAreaHeight - .Height, lWorkAreaWidth, _
                    .Height)
                Case sFullScreen
                    Call TB_FillDesktop32(frm, Nothing)
            End Select
        End With

    End Sub


    ''' <summary>
    ''' vntReturn starts as False and is passed as TB_CenterForm32's last argument. The result is
    ''' whatever it holds after that call, converted to Boolean, and it stays False if the call
    ''' leaves it Nothing.
    ''' </summary>
    Public Function IsCentered32() As Boolean
        Dim vntReturn As Object
        vntReturn = False
        Call TB_CenterForm32(mfrm, 0, 0, vntReturn)
        If IsNothing(vntReturn) = False Then
            IsCentered32 = CType(vntReturn, Boolean)
        End If


    End Function

    ''' <summary>
    ''' Checks centering against the full primary-screen bounds, not the work area, using integer
    ''' division. Example: on a 1920x1080 screen, an 800x600 form counts as centered only at Left
    ''' 560, Top 240; an odd remainder rounds down.
    ''' </summary>
    Public Function IsCentered() As Boolean
        Dim lTop, lLeft, lWidthUserScreen, _
            lHeightUserScreen As Integer

        lWidthUserScreen = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        lHeightUserScreen = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height


        lLeft = ((lWidthUserScreen - mfrm.Width) \ 2)
        lTop = ((lHeightUserScreen - mfrm.Height) \ 2)

        If lLeft = mfrm.Left And lTop = mfrm.Top Then
            IsCentered = True
        End If
    End Function

    ''' <summary>
    ''' Public. Passing True as vntSkipCenter keeps the form's position and only applies the
    ''' TB_MakeSureOnScreen adjustment below.
    ''' </summary>
    Public Sub WindowItemSize(ByVal m As MenuItem, Optional ByVal vntSkipCenter As Object = Nothing)
        'this routine sizes one or more
        'forms so that the main form has
        'specified size

        'Note: forms do not retain their width and height when
        'window state changes, so before changing window state
        '"width" and "height" properties, must set window state to normal.

        'Normally will center form after resizing it unless
        'vntSkipCenter is True.

        Dim bSkipCenter As Boolean

        ' An omitted or Nothing argument means the form is centered. Any other value is converted
        ' to Boolean, so it must be convertible.
        If IsNothing(vntSkipCenter) = False Then bSkipCenter = CType(vntSkipCenter, Boolean)

        Dim lNewTopOfWindow, lNewLeftOfWindow, lNewWidthOfWindow, _
            lNewHeightOfWindow As Integer

        ' A caption that matches no preset leaves width and height at 0 when they reach
        ' TB_WindowSizeOnWindow and SetBounds.
        Select Case m.Text
            Case mcs640x480
                lNewWidthOfWindow = glVGAWidth
                lNewHeightOfWindow = glVGAHeight
            Case mcs800x600
                lNewWidthOfWindow = ml800x600Width
                lNewHeightOfWindow = ml800x600Height
            Case mcs1024x768
                lNewWidthOfWindow = ml1024x768Width
                lNewHeightOfWindow = ml1024x768Height
            Case mcs1280x768
                lNewWidthOfWindow = gl1280x768Width
                lNewHeightOfWindow = gl1280x768Height
            Case mcs1152x864
                lNewWidthOfWindow = ml1152x864Width
                lNewHeightOfWindow = ml1152x864Height
            Case mcs1280x1024
                lNewWidthOfWindow = ml1280x1024Width
                lNewHeightOfWindow = ml1280x1024Height
            Case mcs1400x1050
                lNewWidthOfWindow = ml1400x1050Width
                lNewHeightOfWindow = ml1400x1050Height
            Case mcs1600x1200
                lNewWidthOfWindow = ml1600x1200Width
                lNewHeightOfWindow = ml1600x1200Height
        End Select
        'New height if needed because this is instance of window 
        'that exceeds user's desktop height
        Call TB_WindowSizeOnWindow(lNewLeftOfWindow, lNewTopOfWindow, _
            lNewWidthOfWindow, lNewHeightOfWindow)

        With mfrm
            If .WindowState = FormWindowState.Maximized Then
                .WindowState = FormWindowState.Normal
            End If
            ' Keeps the current Left and Top, so only the size changes here; the position is
            ' settled in the next step.
            .SetBounds(.Left, .Top, lNewWidthOfWindow, lNewHeightOfWindow)
        End With

        If bSkipCenter = False Then
            ' This centering path replaces the on-screen check, which runs only when centering is
            ' skipped.
            Call TB_CenterForm32(mfrm, 0, 0, Nothing)
        Else
            With mfrm
                ' Re-reads the bounds after SetBounds, so the check sees the size the form
                ' actually took.
                lNewLeftOfWindow = .Left
                lNewTopOfWindow = .Top
                lNewWidthOfWindow = .Width
                lNewHeightOfWindow = .Height
                ' The form is moved only when TB_MakeSureOnScreen returns False, using the four
                ' values as they stand after that call.
                If TB_MakeSureOnScreen(lNewLeftOfWindow, lNewTopOfWindow, lNewWidthOfWindow, lNewHeightOfWindow) = False Then
                    .SetBounds(lNewLeftOfWindow, lNewTopOfWindow, lNewWidthOfWindow, lNewHeightOfWindow)
                End If
            End With
        End If

        ' The child's method is identified by the string "FormResize", so it has to keep that
        ' exact name.
        Call TB_InvokeMethodInActiveChild(mfrm, "FormResize")


    End Sub

    ''' <summary>
    ''' Both dimensions must be no larger than the work area, and an equal size still fits. Example:
    ''' a 1280x984 work area accepts 1280x768 but rejects 1280x1024.
    ''' </summary>
    Private Function SizeSupportedOnUsersScreen(ByVal lWidth As Long, ByVal lHeight As Long) As Boolean
        Dim lWorkAreaHeight, lWorkAreaLeft, lWorkAreaTop, _
            lWorkAreaWidth As Integer

        Call TB_GetDesktopWorkArea(lWorkAreaLeft, lWorkAreaTop, lWorkAreaWidth, lWorkAreaHeight)
        If lWidth <= lWorkAreaWidth And lHeight <= lWorkAreaHeight Then
            SizeSupportedOnUsersScreen = True
        End If
    End Function

    ''' <summary>
    ''' Passes the clicked item's caption to Corner, which acts on mfrm.
    ''' </summary>
    Private Sub WindowMenuSubItemCorner_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim itemChange As MenuItem
        itemChange = CType(sender, MenuItem)
        Call Corner(mfrm, itemChange.Text)
    End Sub
    ''' <summary>
    ''' Public. Moves frm to a work-area corner without changing its size. A caption that matches
    ''' nothing leaves the new left and top at 0, so SetBounds moves the form to 0,0.
    ''' </summary>
    Public Sub Corner(ByVal frm As Form, ByVal sText As String)


        Dim lNewWidthOfForm, lNewHeightOfForm, lNewTopOfForm, _
            lNewLeftOfForm, lWorkAreaHeight, lWorkAreaLeft, lWorkAreaTop, _
            lWorkAreaWidth As Integer

        'get desktop work area excluding any reserved space, such as for Taskbar
        Call TB_GetDesktopWorkArea(lWorkAreaLeft, lWorkAreaTop, _
            lWorkAreaWidth, lWorkAreaHeight)

        With frm
            lNewWidthOfForm = .Width
            lNewHeightOfForm = .Height
        End With

        With frm
            Select Case sText
                Case mcsCornerTopLeft
                    lNewLeftOfForm = lWorkAreaLeft
                    lNewTopOfForm = lWorkAreaTop
                Case mcsCornerTopRight
                    ' Right corners use work-area left + width - form width, and bottom corners
                    ' use work-area top + height - form height. With a work area at 0,0 sized
                    ' 1280x984 and a 400x300 form, Bottom Right gives 880, 684.
                    lNewLeftOfForm = lWorkAreaLeft + lWorkAreaWidth - lNewWidthOfForm
                    lNewTopOfForm = lWorkAreaTop
                Case mcsCornerBottomLeft
                    lNewLeftOfForm = lWorkAreaLeft
                    lNewTopOfForm = lWorkAreaTop + lWorkAreaHeight - lNewHeightOfForm
                Case mcsCornerBottomRight
                    lNewLeftOfForm = lWorkAreaLeft + lWorkAreaWidth - lNewWidthOfForm
                    lNewTopOfForm = lWorkAreaTop + lWorkAreaHeight - lNewHeightOfForm
            End Select
            .SetBounds(lNewLeftOfForm, lNewTopOfForm, _
                lNewWidthOfForm, lNewHeightOfForm)
        End With
    End Sub

    ''' <summary>
    ''' These are the Fill captions and also the keys that Dock and SetWindowDockMenu match. Set
    ''' them before BuildWindowMenu, because the items take their text at build time.
    ''' </summary>
    Public Property sDockLeft() As String
        Get
            Return m_strsDockLeft
        End Get
        Set(ByVal Value As String)
            m_strsDockLeft = Value
        End Set
    End Property
    Public Property sDockRight() As String
        Get
            Return m_strsDockRight
        End Get
        Set(ByVal Value As String)
            m_strsDockRight = Value
        End Set
    End Property
    Public Property sDockTop() As String
        Get
            Return m_strsDockTop
        End Get
        Set(ByVal Value As String)
            m_strsDockTop = Value
        End Set
    End Property
    Public Property sDockBottom() As String
        Get
            Return m_strsDockBottom
        End Get
        Set(ByVal Value As String)
            m_strsDockBottom = Value
        End Set
    End Property

    ''' <summary>
    ''' Default Fill captions, used unless a caller sets the properties first; the &amp; marks the
    ''' access key.
    ''' </summary>
    Dim m_strsDockLeft As String = "&Left"
    Dim m_strsDockRight As String = "&Right"
    Dim m_strsDockTop As String = "&Top"
    Dim m_strsDockBottom As String = "&Bottom"

    ''' <summary>
    ''' One caption for the Full Screen item in both the Size and Fill submenus. Both click paths
    ''' send it to TB_FillDesktop32, and both Select paths enable it according to
    ''' TB_WindowIsItAlreadyFullScreen.
    ''' </summary>
    Public Property sFullScreen() As String
        Get
            Return m_strsFullScreen
        End Get
        Set(ByVal Value As String)
            m_strsFullScreen = Value
        End Set
    End Property
    ''' <summary>
    ''' Default Full Screen caption, used unless a caller sets sFullScreen before BuildWindowMenu.
    ''' </summary>
    Dim m_strsFullScreen As String = "&Full Screen"

End Class
