'************************************************************************************************
'*
'* This code was modified from the RegularPolysPlugin code
'* last modified 1.2007
'*
'************************************************************************************************
Public Class clsMenus

    ''' <summary>
    ''' The host passed in at construction. Every load and destroy method exits early when it is
    ''' Nothing. The menu loads add items through g_MW, while DestroyMenus and the toolbar methods
    ''' go through m_Map, so both must refer to the same host for removal to find the added items.
    ''' </summary>
    Private m_Map As MapWindow.Interfaces.IMapWin

#Region "Menus"
    ' ********************************************************
    '     Add Menus Here
    ' ********************************************************
    Private m_MenuItems As System.Collections.ArrayList     ' A list of menuitems that are currently active 
    ''' <summary>
    ''' Both LoadMenus_KT3D and LoadMenus_ALSARENTools share this flag. Whichever runs first adds
    ''' its items, and the other exits until DestroyMenus clears the flag.
    ''' </summary>
    Private m_MenusExist As Boolean                         ' A flag to indicate if the menus exist

    ''' <summary>
    ''' Map is taken ByRef, but only its reference is stored. Nothing is added to the host until a
    ''' load method is called.
    ''' </summary>
    <CLSCompliant(False)> _
    Public Sub New(ByRef Map As MapWindow.Interfaces.IMapWin)
        m_Map = Map
    End Sub

    '************************************************************
    '*
    '* Purpose: Creates and shows all of the menus items
    '*
    '************************************************************
    Public Sub LoadMenus_KT3D()

        Dim frmItem As MapWindow.Interfaces.MenuItem
        ' Returns without change when either load method has already run or no host was given.
        If m_MenusExist = True Then Exit Sub
        If m_Map Is Nothing Then Exit Sub
        ' The list is reused across load and destroy cycles. Clearing it means DestroyMenus
        ' removes only the items recorded by this load.
        If m_MenuItems Is Nothing Then
            m_MenuItems = New System.Collections.ArrayList()
        Else
            m_MenuItems.Clear()
        End If

        ' We have succesfully loaded menus
        m_MenusExist = True


        ' #5
        'Now add a "Stand Alone Menu" 
        frmItem = g_MW.Menus.Item("mwKT3D_H2O")
        ' Looks the item up by name before adding it, so a reload does not create a duplicate. The
        ' empty parent name makes it a stand-alone menu. The item is recorded either way, so
        ' DestroyMenus also removes an item that already existed before this load.
        If frmItem Is Nothing Then frmItem = g_MW.Menus.AddMenu("mwKT3D_H2O", "", Nothing, "KT3D_H2O")
        m_MenuItems.Add(frmItem)

    End Sub
    ''' <summary>
    ''' Builds the ALSAREN Tools top menu and seven child items under it, and records all eight in
    ''' m_MenuItems. Each child is parented by topMenu.Name, so the top menu must be found or added
    ''' before any child.
    ''' </summary>
    Public Sub LoadMenus_ALSARENTools()
        Dim frmItem As MapWindow.Interfaces.MenuItem
        ' Both guards run before the list is touched, so a second call leaves the recorded items
        ' intact.
        If m_MenusExist = True Then Exit Sub
        If m_Map Is Nothing Then Exit Sub
        If m_MenuItems Is Nothing Then
            m_MenuItems = New System.Collections.ArrayList()
        Else
            m_MenuItems.Clear()
        End If

        ' We have succesfully loaded menus
        m_MenusExist = True

        ' #5
        'Now add a "Stand Alone Menu" 
        Dim topMenu As MapWindow.Interfaces.MenuItem
        topMenu = g_MW.Menus.Item("mwALSAREN_Tools")
        If topMenu Is Nothing Then topMenu = g_MW.Menus.AddMenu("mwALSAREN_Tools", "", Nothing, "ALSAREN Tools")
        m_MenuItems.Add(topMenu)

        ' ********************************************************
        '     Menu Item  - KT3D
        ' ********************************************************

        frmItem = g_MW.Menus.Item("mwTools_KT3D")
        ' Each child follows the same pattern: look it up by name, add it only when it is missing,
        ' and record it either way.
        If frmItem Is Nothing Then frmItem = g_MW.Menus.AddMenu("mwTools_KT3D", topMenu.Name, Nothing, "KT3D")
        m_MenuItems.Add(frmItem)

        ' ********************************************************
        '     Menu Item  - 2DQuantileKriging
        ' ********************************************************

        frmItem = g_MW.Menus.Item("mwTools_2DQuantile")
        If frmItem Is Nothing Then frmItem = g_MW.Menus.AddMenu("mwTools_2DQuantile", topMenu.Name, Nothing, "2D Quantile Kriging")
        m_MenuItems.Add(frmItem)
        ' ********************************************************
        '     Menu Item  - 3DQuantileKriging
        ' ********************************************************

        frmItem = g_MW.Menus.Item("mwTools_3DQuantile")
        If frmItem Is Nothing Then frmItem = g_MW.Menus.AddMenu("mwTools_3DQuantile", topMenu.Name, Nothing, "3D Quantile Kriging")
        m_MenuItems.Add(frmItem)
        ' ********************************************************
        '     Menu Item  - Modflow_2000
        ' ********************************************************

        frmItem = g_MW.Menus.Item("mwTools_MF")
        If frmItem Is Nothing Then frmItem = g_MW.Menus.AddMenu("mwTools_MF", topMenu.Name, Nothing, "Modflow")
        m_MenuItems.Add(frmItem)
        ' ********************************************************
        '     Menu Item  - MT3D
        ' ********************************************************

        frmItem = g_MW.Menus.Item("mwTools_MT3D")
        If frmItem Is Nothing Then frmItem = g_MW.Menus.AddMenu("mwTools_MT3D", topMenu.Name, Nothing, "MT3D")
        m_MenuItems.Add(frmItem)
        ' ********************************************************
        '     Menu Item  - Modpath
        ' ********************************************************

        frmItem = g_MW.Menus.Item("mwTools_Modpath")
        If frmItem Is Nothing Then frmItem = g_MW.Menus.AddMenu("mwTools_Modpath", topMenu.Name, Nothing, "Modpath")
        m_MenuItems.Add(frmItem)
        ' ********************************************************
        '     Menu Item  - Eggs
        ' ********************************************************

        frmItem = g_MW.Menus.Item("mwTools_Eggs")
        If frmItem Is Nothing Then frmItem = g_MW.Menus.AddMenu("mwTools_Eggs", topMenu.Name, Nothing, "Eggs")
        m_MenuItems.Add(frmItem)
        ' ********************************************************
        '     Menu Item  - DelaunayTriangulation
        ' ********************************************************

        frmItem = g_MW.Menus.Item("mwTools_Del")
        If frmItem Is Nothing Then frmItem = g_MW.Menus.AddMenu("mwTools_Del", topMenu.Name, Nothing, "DelaunayTriangulation")
        m_MenuItems.Add(frmItem)
    End Sub

    '**********************************************************
    '*
    '* Purpose: removes the menus and their buttons
    '*
    '**********************************************************
    Public Sub DestroyMenus()

        ' When no menus are loaded, m_MenuItems may still be Nothing, so this guard also keeps the
        ' loop below from running over an unset list.
        If m_MenusExist = False Then Exit Sub
        If m_Map Is Nothing Then Exit Sub

        For Each menuitem As MapWindow.Interfaces.MenuItem In m_MenuItems
            'Use this line if you added a custom menu to the map menus
            If menuitem.Name = "" Then
                m_Map.Menus.Remove(menuitem.Text)
            Else
                m_Map.Menus.Remove(menuitem.Name)
            End If
        Next

        ' Clearing the shared flag lets either load method run again.
        m_MenusExist = False
        m_MenuItems.Clear()

    End Sub

    '**********************************************************
    '*
    '* Purpose: Handles the events thrown from the
    '*          menus of this plugin.
    '*
    '**********************************************************
    Public Sub HandleMenuEvent(ByVal MenuText As String, ByRef Handled As Boolean)
        ' Clicks are matched only against recorded item names, so after DestroyMenus no click is
        ' handled here.
        If m_MenusExist = False Then Exit Sub

        For Each menuitem As MapWindow.Interfaces.MenuItem In m_MenuItems
            ' Handled is set for every matching recorded item, whether or not one of the cases
            ' below runs.
            If menuitem.Name = MenuText Then
                Select Case (MenuText)
                    Case "mwTools_KT3D"
                        mnuKT3D()
                    ' The stand-alone KT3D_H2O menu and the Tools KT3D item open the same form.
                    Case "mwKT3D_H2O"
                        mnuKT3D()
                End Select
                Handled = True
            End If
        Next

    End Sub

    Private Sub mnuKT3D()

        ' Reuses the open form when there is one, and replaces a disposed form with a new
        ' instance, so mKT3D holds at most one form.
        If (mKT3D Is Nothing) OrElse mKT3D.IsDisposed Then
            mKT3D = New frmKT3D
        End If

        mKT3D.Show()

    End Sub

#End Region
#Region "Toolbar"

    ' ********************************************************
    '     Add Toolbar buttons Here
    ' ********************************************************
    Private m_Buttons As ArrayList              'A list of toolbar buttons
    ''' <summary>
    ''' Set only after all four buttons have been added, so a failure part way through leaves it
    ''' False.
    ''' </summary>
    Private m_ToolbExist As Boolean             ' A flag to indicate if Toolbar tool exist

    ''' <summary>
    ''' Adds a toolbar named KT3D Toolbar with four buttons and records them in m_Buttons. The
    ''' buttons are tbKT3DTest1, a sub button of it with empty text, and two text buttons that each
    ''' begin a group.
    ''' </summary>
    Public Sub LoadToolb()

        Dim TBButton As MapWindow.Interfaces.ToolbarButton
        If m_ToolbExist = True Then Exit Sub
        If m_Map Is Nothing Then Exit Sub
        If m_Buttons Is Nothing Then
            m_Buttons = New System.Collections.ArrayList()
        Else
            m_Buttons.Clear()
        End If


        Dim m_Toolbar As MapWindow.Interfaces.Toolbar
        ' Every button goes onto the named toolbar that is created next, so that toolbar must be
        ' added before any AddButton call.
        m_Toolbar = m_Map.Toolbar

        'Add Custom toolbar
        m_Toolbar.AddToolbar("KT3D Toolbar")

        ' ********************************************************
        '     Button 1
        ' ********************************************************
        'RUn_KT3D
        TBButton = m_Toolbar.AddButton("tbKT3DTest1", "KT3D Toolbar", True)
        m_Buttons.Add(TBButton)

        ' ********************************************************
        '     Button 1-1 - Hidden
        ' ********************************************************
        'Run_KT3D sub button - Hidden
        TBButton = m_Toolbar.AddButton("tbKT3DSubTest1", "KT3D Toolbar", "tbKT3DTest1", "")
        TBButton.Text = ""
        m_Buttons.Add(TBButton)

        ' ********************************************************
        '     Button 2 - Run KT3D_H2O Button
        ' ********************************************************
        TBButton = m_Toolbar.AddButton("Run KT3D_H2O", "KT3D Toolbar", "", "")
        TBButton.BeginsGroup = True
        TBButton.Tooltip = "Run KT3D_H2O"
        TBButton.Text = "Run KT3D_H2O"
        m_Buttons.Add(TBButton)

        ' ********************************************************
        '     Button 3 - Run ParticleTracking Button
        ' ********************************************************
        TBButton = m_Toolbar.AddButton("Run ParticleTracking", "KT3D Toolbar", "", "")
        TBButton.BeginsGroup = True
        TBButton.Tooltip = "Run ParticleTracking"
        TBButton.Text = "Run ParticleTracking"
        m_ToolbExist = True     'Leave as last
        m_Buttons.Add(TBButton)

    End Sub

    '**********************************************************
    '* Purpose: removes the toolbar tool
    '**********************************************************
    Public Sub DestroyToolbar()

        ' Removes the buttons named Run KT3D_H2O and Run ParticleTracking, then the KT3D Toolbar
        ' itself. LoadToolb clears m_Buttons the next time it runs.
        If m_ToolbExist = False Then Exit Sub
        If m_Map Is Nothing Then Exit Sub
        Dim m_Toolbar As MapWindow.Interfaces.Toolbar
        m_Toolbar = m_Map.Toolbar
        m_Toolbar.RemoveButton("Run KT3D_H2O")
        m_Toolbar.RemoveButton("Run ParticleTracking")

        m_Toolbar.RemoveToolbar("KT3D Toolbar")
        ' Clearing the flag lets LoadToolb build the toolbar again.
        m_ToolbExist = False

    End Sub
#End Region


End Class
