' Stand-in for DevComponents.DotNetBar: the main window's menu bar, Standard toolbar and status
' bar, built on MenuStrip, ToolStrip and StatusStrip. Only the members the program's files use.
' Items that share a Name stay in step (Enabled, Checked, Text, Visible), and every click or
' shortcut reaches DotNetBarManager.ItemClick with the clicked item as sender.

Namespace DevComponents.DotNetBar

#Region " Enums "

    ''' <summary>
    ''' Same values as Windows.Forms.Shortcut, so a value converts straight to Keys.
    ''' </summary>
    Public Enum eShortcut
        F1 = Shortcut.F1
        CtrlA = Shortcut.CtrlA
        CtrlC = Shortcut.CtrlC
        CtrlV = Shortcut.CtrlV
        CtrlX = Shortcut.CtrlX
        CtrlZ = Shortcut.CtrlZ
        Del = Shortcut.Del
        Ins = Shortcut.Ins
        CtrlF4 = Shortcut.CtrlF4
        CtrlS = Shortcut.CtrlS
        CtrlP = Shortcut.CtrlP
        CtrlG = Shortcut.CtrlG
        CtrlW = Shortcut.CtrlW
        CtrlR = Shortcut.CtrlR
        CtrlI = Shortcut.CtrlI
        CtrlQ = Shortcut.CtrlQ
    End Enum

    Public Enum eDockSide
        Top
        Bottom
    End Enum

    Public Enum eBarImageSize
        [Default]
        Large
    End Enum

    Public Enum eBorderType
        SingleLine
    End Enum

    Public Enum eGrabHandleStyle
        None
        ResizeHandle
    End Enum

    Public Enum eDotNetBarStyle
        Office2003
    End Enum

    ''' <summary>
    ''' The kind of strip an item is shown on: a menu (menu bar or drop-down), a toolbar or the
    ''' status bar.
    ''' </summary>
    Friend Enum ItemHost
        Menu
        Toolbar
        Status
    End Enum

#End Region

#Region " DotNetBarManager "

    ''' <summary>
    ''' Holds the bars and a registry of item copies (Items). Bars are placed in the dock sites of
    ''' ParentForm, whose KeyDown dispatches the items' shortcuts.
    ''' </summary>
    Public Class DotNetBarManager
        Inherits Component

        Public Event ItemClick As EventHandler

        Private m_colBars As BarsCollection
        Private m_colItems As ItemsCollection
        Private m_colAutoDispatchShortcuts As New List(Of eShortcut)
        Private m_frmParent As Form

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
            m_colBars = New BarsCollection(Me)
            m_colItems = New ItemsCollection(Me)
        End Sub

#Region " Properties "

        Public Property TopDockSite As DockSite
        Public Property BottomDockSite As DockSite
        Public Property LeftDockSite As DockSite
        Public Property RightDockSite As DockSite
        Public Property Images As ImageList
        Public Property ImagesLarge As ImageList

        ' Appearance and customization settings: stored only.
        Public Property DefinitionName As String
        Public Property Style As eDotNetBarStyle
        Public Property ShowResetButton As Boolean
        Public Property AllowUserBarCustomize As Boolean
        Public Property AlwaysShowFullMenus As Boolean
        Public Property ShowShortcutKeysInToolTips As Boolean

        ''' <summary>
        ''' Shortcuts that go to the focused control instead of an item when that control edits
        ''' text.
        ''' </summary>
        Public ReadOnly Property AutoDispatchShortcuts As List(Of eShortcut)
            Get
                Return m_colAutoDispatchShortcuts
            End Get
        End Property

        ''' <summary>
        ''' In order of addition.
        ''' </summary>
        Public ReadOnly Property Bars As BarsCollection
            Get
                Return m_colBars
            End Get
        End Property

        ''' <summary>
        ''' The registry of item copies. Changes to a copy reach every item with its Name.
        ''' </summary>
        Public ReadOnly Property Items As ItemsCollection
            Get
                Return m_colItems
            End Get
        End Property

        Public Property ParentForm As Form
            Get
                Return m_frmParent
            End Get
            Set(ByVal Value As Form)
                m_frmParent = Value
                AddHandler m_frmParent.KeyDown, AddressOf ParentForm_KeyDown
            End Set
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Returns the first item with this name, searching the displayed bars before the registry.
        ''' </summary>
        Public Function GetItem(ByVal name As String, ByVal fullSearch As Boolean) As BaseItem
            Dim colFound As New List(Of BaseItem)
            CollectItems(name, colFound)
            If colFound.Count = 0 Then
                Return Nothing
            End If
            Return colFound(0)
        End Function

        ''' <summary>
        ''' Every item with this name: in the bars at any depth first, then in the registry.
        ''' </summary>
        Friend Sub CollectItems(ByVal name As String, ByVal colFound As List(Of BaseItem))
            For Each objBar As Bar In m_colBars
                CollectItems(objBar.Items, name, colFound)
            Next
            CollectItems(m_colItems, name, colFound)
        End Sub

        Private Shared Sub CollectItems(ByVal colItems As ItemsCollection, ByVal name As String, ByVal colFound As List(Of BaseItem))
            For Each objItem As BaseItem In colItems
                If objItem.Name = name Then
                    colFound.Add(objItem)
                End If
                CollectItems(objItem.SubItems, name, colFound)
            Next
        End Sub

        Friend Sub RaiseItemClick(ByVal objItem As BaseItem)
            RaiseEvent ItemClick(objItem, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Puts a bar's strip in its dock site, below the bars docked there before it.
        ''' </summary>
        Friend Sub DockBar(ByVal objBar As Bar)
            Dim objSite As DockSite
            If objBar.DockSide = eDockSide.Bottom Then
                objSite = BottomDockSite
            Else
                objSite = TopDockSite
            End If
            objSite.Controls.Add(objBar)
            objBar.BringToFront()
            SizeSite(objSite)
        End Sub

        ''' <summary>
        ''' Dock sites start with height 0; they are as high as their bars.
        ''' </summary>
        Friend Sub SizeSite(ByVal objSite As Control)
            Dim intHeight As Integer = 0
            For Each ctlBar As Control In objSite.Controls
                intHeight += ctlBar.Height
            Next
            objSite.Height = intHeight
        End Sub

        ''' <summary>
        ''' A shortcut fires the first enabled, visible item that has it, menu bar first, so a
        ''' shortcut shared by a menu item and a toolbar button fires once.
        ''' </summary>
        Private Sub ParentForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            Dim objItem As BaseItem = Nothing
            Dim eKey As eShortcut = CType(CInt(e.KeyData), eShortcut)

            For Each objBar As Bar In m_colBars
                objItem = FindShortcut(objBar.Items, eKey)
                If objItem IsNot Nothing Then
                    Exit For
                End If
            Next
            If objItem Is Nothing Then
                Exit Sub
            End If
            If m_colAutoDispatchShortcuts.Contains(eKey) AndAlso IsTextEditor(FocusedControl(m_frmParent)) Then
                Exit Sub
            End If
            e.Handled = True
            e.SuppressKeyPress = True
            RaiseItemClick(objItem)
        End Sub

        Private Shared Function FindShortcut(ByVal colItems As ItemsCollection, ByVal eKey As eShortcut) As BaseItem
            Dim objButton As ButtonItem
            Dim objFound As BaseItem
            For Each objItem As BaseItem In colItems
                objButton = TryCast(objItem, ButtonItem)
                If objButton IsNot Nothing AndAlso objButton.Enabled AndAlso objButton.Visible AndAlso objButton.Shortcuts.Contains(eKey) Then
                    Return objButton
                End If
                objFound = FindShortcut(objItem.SubItems, eKey)
                If objFound IsNot Nothing Then
                    Return objFound
                End If
            Next
            Return Nothing
        End Function

        Private Shared Function FocusedControl(ByVal ctlParent As Control) As Control
            Dim ctlFocused As Control = ctlParent
            Dim ctlNext As Control
            While ctlFocused IsNot Nothing AndAlso Not ctlFocused.Focused
                ctlNext = Nothing
                For Each ctlChild As Control In ctlFocused.Controls
                    If ctlChild.ContainsFocus Then
                        ctlNext = ctlChild
                        Exit For
                    End If
                Next
                ctlFocused = ctlNext
            End While
            Return ctlFocused
        End Function

        Private Shared Function IsTextEditor(ByVal ctlFocused As Control) As Boolean
            If TypeOf ctlFocused Is TextBoxBase Then
                Return True
            End If
            Return TypeOf ctlFocused Is ComboBox AndAlso CType(ctlFocused, ComboBox).DropDownStyle <> ComboBoxStyle.DropDownList
        End Function

#End Region

    End Class

#End Region

#Region " Collections "

    Public Class BarsCollection
        Inherits Collections.ObjectModel.Collection(Of Bar)

        Private m_objManager As DotNetBarManager

        Friend Sub New(ByVal objManager As DotNetBarManager)
            m_objManager = objManager
        End Sub

        ''' <summary>
        ''' The bar whose Name or caption is the given text.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As Bar
            Get
                For Each objBar As Bar In Me
                    If objBar.Name = name OrElse objBar.Text = name Then
                        Return objBar
                    End If
                Next
                Return Nothing
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Bar)
            MyBase.InsertItem(index, item)
            item.m_objManager = m_objManager
        End Sub

    End Class

    ''' <summary>
    ''' The items of a bar, the sub-items of an item, or the manager's registry of copies. Adding
    ''' an item to a bar or to a shown item shows it.
    ''' </summary>
    Public Class ItemsCollection
        Inherits Collections.ObjectModel.Collection(Of BaseItem)

        Private m_objBar As Bar
        Private m_objParent As BaseItem
        Private m_objManager As DotNetBarManager

        Friend Sub New(ByVal objBar As Bar)
            m_objBar = objBar
        End Sub

        Friend Sub New(ByVal objParent As BaseItem)
            m_objParent = objParent
        End Sub

        Friend Sub New(ByVal objManager As DotNetBarManager)
            m_objManager = objManager
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As BaseItem
            Get
                For Each objItem As BaseItem In Me
                    If objItem.Name = name Then
                        Return objItem
                    End If
                Next
                Return Nothing
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As BaseItem)
            MyBase.InsertItem(index, item)
            If m_objBar IsNot Nothing Then
                item.m_objBar = m_objBar
                m_objBar.PlaceItem(item)
            ElseIf m_objParent IsNot Nothing Then
                item.m_objParent = m_objParent
                m_objParent.PlaceSubItem(item)
            Else
                item.m_objManager = m_objManager
            End If
        End Sub

    End Class

#End Region

#Region " Bar and DockSite "

    ''' <summary>
    ''' A menu bar, toolbar or status bar. Setting DockSide (after the bar is added to the manager)
    ''' creates its strip in the manager's dock site.
    ''' </summary>
    Public Class Bar
        Inherits Panel

        Friend m_objManager As DotNetBarManager
        Private m_objStrip As ToolStrip
        Private m_colItems As ItemsCollection
        Private m_eDockSide As eDockSide
        Private m_eImageSize As eBarImageSize = eBarImageSize.Default

        Public Sub New(ByVal text As String)
            MyBase.New()
            Me.Text = text
            Me.Dock = DockStyle.Top
            m_colItems = New ItemsCollection(Me)
        End Sub

#Region " Properties "

        Public Property MenuBar As Boolean

        ' Layout and customization settings: stored only.
        Public Property Stretch As Boolean
        Public Property CanCustomize As Boolean
        Public Property WrapItemsDock As Boolean
        Public Property WrapItemsFloat As Boolean
        Public Property DisplayMoreItemsOnMenu As Boolean
        Public Property DockLine As Integer
        Public Property CanHide As Boolean
        Public Property GrabHandleStyle As eGrabHandleStyle
        Public Property CanDockBottom As Boolean
        Public Property CanDockLeft As Boolean
        Public Property CanDockRight As Boolean
        Public Property CanUndock As Boolean
        Public Property ItemSpacing As Integer
        Public Property LockDockPosition As Boolean

        Public ReadOnly Property Items As ItemsCollection
            Get
                Return m_colItems
            End Get
        End Property

        Public Property DockSide As eDockSide
            Get
                Return m_eDockSide
            End Get
            Set(ByVal Value As eDockSide)
                m_eDockSide = Value
                If m_objStrip Is Nothing Then
                    CreateStrip()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Large shows the manager's ImagesLarge on the toolbar, Default its Images.
        ''' </summary>
        Public Property ImageSize As eBarImageSize
            Get
                Return m_eImageSize
            End Get
            Set(ByVal Value As eBarImageSize)
                m_eImageSize = Value
                ApplyImages()
            End Set
        End Property

        Friend ReadOnly Property Host As ItemHost
            Get
                If MenuBar Then
                    Return ItemHost.Menu
                ElseIf m_eDockSide = eDockSide.Bottom Then
                    Return ItemHost.Status
                End If
                Return ItemHost.Toolbar
            End Get
        End Property

#End Region

#Region " Methods "

        Private Sub CreateStrip()
            Dim intHeight As Integer
            If MenuBar Then
                m_objStrip = New MenuStrip
                m_objManager.ParentForm.MainMenuStrip = CType(m_objStrip, MenuStrip)
            ElseIf m_eDockSide = eDockSide.Bottom Then
                m_objStrip = New StatusStrip
            Else
                m_objStrip = New ToolStrip
                m_objStrip.GripStyle = ToolStripGripStyle.Hidden
            End If
            m_objStrip.Dock = DockStyle.Top
            Me.Controls.Add(m_objStrip)
            If TypeOf m_objStrip Is StatusStrip Then
                ' Spring (LabelItem.Stretch) needs the table layout, which on Mono makes an
                ' auto-sized strip far too high, so the strip keeps its first height.
                intHeight = m_objStrip.Height
                m_objStrip.AutoSize = False
                m_objStrip.LayoutStyle = ToolStripLayoutStyle.Table
                m_objStrip.Height = intHeight + 4
            End If
            Me.Height = m_objStrip.Height
            AddHandler m_objStrip.SizeChanged, AddressOf Strip_SizeChanged
            For Each objItem As BaseItem In m_colItems
                PlaceItem(objItem)
            Next
            ApplyImages()
            m_objManager.DockBar(Me)
        End Sub

        Friend Sub PlaceItem(ByVal objItem As BaseItem)
            If m_objStrip IsNot Nothing Then
                objItem.Place(m_objStrip.Items, Host)
            End If
        End Sub

        Private Sub ApplyImages()
            Dim imlImages As ImageList
            If m_objStrip Is Nothing Then
                Exit Sub
            End If
            If m_eImageSize = eBarImageSize.Large AndAlso Not MenuBar Then
                imlImages = m_objManager.ImagesLarge
            Else
                imlImages = m_objManager.Images
            End If
            If imlImages IsNot Nothing Then
                m_objStrip.ImageScalingSize = imlImages.ImageSize
            End If
            For Each objItem As BaseItem In m_colItems
                objItem.ApplyStateDeep()
            Next
        End Sub

        Private Sub Strip_SizeChanged(ByVal sender As Object, ByVal e As EventArgs)
            Me.Height = m_objStrip.Height
            If Me.Parent IsNot Nothing Then
                m_objManager.SizeSite(Me.Parent)
            End If
        End Sub

#End Region

    End Class

    Public Class DockSite
        Inherits Panel

        ' Stored only.
        Public Property BackgroundImageAlpha As Byte

    End Class

#End Region

#Region " Items "

    ''' <summary>
    ''' Common part of all items. Enabled, Text and Visible set on any item apply to every item
    ''' with the same Name that the manager knows: in the bars at any depth and in its registry.
    ''' </summary>
    Public Class BaseItem

        Friend m_objManager As DotNetBarManager
        Friend m_objBar As Bar
        Friend m_objParent As BaseItem
        Friend m_eHost As ItemHost
        Protected m_tsItem As ToolStripItem
        Private m_tsSeparator As ToolStripSeparator
        Private m_colOwner As ToolStripItemCollection
        Private m_colSubItems As ItemsCollection
        Private m_strName As String
        Private m_strText As String = String.Empty
        Private m_strTooltip As String = String.Empty
        Private m_blnEnabled As Boolean = True
        Private m_blnVisible As Boolean = True
        Private m_blnStretch As Boolean
        Private m_blnExpanded As Boolean
        Private m_intWidth As Integer

        Public Sub New(ByVal name As String)
            m_strName = name
            m_colSubItems = New ItemsCollection(Me)
        End Sub

#Region " Properties "

        Public Property Name As String
            Get
                Return m_strName
            End Get
            Set(ByVal Value As String)
                m_strName = Value
            End Set
        End Property

        Public Property Text As String
            Get
                Return m_strText
            End Get
            Set(ByVal Value As String)
                SetOnTwins(Sub(objItem) objItem.m_strText = Value)
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return m_blnEnabled
            End Get
            Set(ByVal Value As Boolean)
                SetOnTwins(Sub(objItem) objItem.m_blnEnabled = Value)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_blnVisible
            End Get
            Set(ByVal Value As Boolean)
                SetOnTwins(Sub(objItem) objItem.m_blnVisible = Value)
            End Set
        End Property

        Public Property Tooltip As String
            Get
                Return m_strTooltip
            End Get
            Set(ByVal Value As String)
                m_strTooltip = Value
                ApplyState()
            End Set
        End Property

        ''' <summary>
        ''' Fills the rest of the status bar (labels only).
        ''' </summary>
        Public Property Stretch As Boolean
            Get
                Return m_blnStretch
            End Get
            Set(ByVal Value As Boolean)
                m_blnStretch = Value
                ApplyState()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return m_intWidth
            End Get
            Set(ByVal Value As Integer)
                m_intWidth = Value
                ApplyState()
            End Set
        End Property

        ''' <summary>
        ''' A separator is shown before the item (and hidden with it).
        ''' </summary>
        Public Property BeginGroup As Boolean

        ''' <summary>
        ''' True opens the item's drop-down.
        ''' </summary>
        Public Property Expanded As Boolean
            Get
                Return m_blnExpanded
            End Get
            Set(ByVal Value As Boolean)
                m_blnExpanded = Value
                If Value AndAlso TypeOf m_tsItem Is ToolStripDropDownItem Then
                    CType(m_tsItem, ToolStripDropDownItem).ShowDropDown()
                End If
            End Set
        End Property

        Public ReadOnly Property SubItems As ItemsCollection
            Get
                Return m_colSubItems
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' A separate, unshown item with the same name and current state, for the registry.
        ''' </summary>
        Public Overridable Function Copy() As BaseItem
            Dim objCopy As BaseItem = CType(Me.MemberwiseClone(), BaseItem)
            objCopy.m_objManager = Nothing
            objCopy.m_objBar = Nothing
            objCopy.m_objParent = Nothing
            objCopy.m_tsItem = Nothing
            objCopy.m_tsSeparator = Nothing
            objCopy.m_colOwner = Nothing
            objCopy.m_colSubItems = New ItemsCollection(objCopy)
            Return objCopy
        End Function

        ''' <summary>
        ''' Sets a value on every item with this item's Name that the manager knows, this one
        ''' included, and shows it.
        ''' </summary>
        Protected Sub SetOnTwins(ByVal setValue As Action(Of BaseItem))
            Dim colTwins As New List(Of BaseItem)
            Dim objManager As DotNetBarManager = Manager()
            If objManager IsNot Nothing Then
                objManager.CollectItems(m_strName, colTwins)
            End If
            If Not colTwins.Contains(Me) Then
                colTwins.Add(Me)
            End If
            For Each objItem As BaseItem In colTwins
                setValue(objItem)
                objItem.ApplyState()
            Next
        End Sub

        Friend Function Manager() As DotNetBarManager
            If m_objManager IsNot Nothing Then
                Return m_objManager
            ElseIf m_objBar IsNot Nothing Then
                Return m_objBar.m_objManager
            ElseIf m_objParent IsNot Nothing Then
                Return m_objParent.Manager()
            End If
            Return Nothing
        End Function

        Private Function TopBar() As Bar
            If m_objBar IsNot Nothing Then
                Return m_objBar
            ElseIf m_objParent IsNot Nothing Then
                Return m_objParent.TopBar()
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' The image at this index of the list the item's bar shows, or Nothing when the list is
        ''' missing or has no such image.
        ''' </summary>
        Protected Function ItemImage(ByVal intIndex As Integer) As Image
            Dim objManager As DotNetBarManager = Manager()
            Dim objBar As Bar = TopBar()
            Dim imlImages As ImageList
            If objManager Is Nothing Then
                Return Nothing
            End If
            If m_eHost = ItemHost.Toolbar AndAlso objBar IsNot Nothing AndAlso objBar.ImageSize = eBarImageSize.Large Then
                imlImages = objManager.ImagesLarge
            Else
                imlImages = objManager.Images
            End If
            If imlImages Is Nothing OrElse intIndex < 0 OrElse intIndex >= imlImages.Images.Count Then
                Return Nothing
            End If
            Return imlImages.Images(intIndex)
        End Function

        Protected Sub RaiseClick()
            Dim objManager As DotNetBarManager = Manager()
            If objManager IsNot Nothing Then
                objManager.RaiseItemClick(Me)
            End If
        End Sub

        Friend Overridable Function CreateToolItem() As ToolStripItem
            Return New ToolStripLabel
        End Function

        ''' <summary>
        ''' Shows the item (and its sub-items) on a strip or in a drop-down.
        ''' </summary>
        Friend Sub Place(ByVal colOwner As ToolStripItemCollection, ByVal eHost As ItemHost)
            m_colOwner = colOwner
            m_eHost = eHost
            If BeginGroup AndAlso colOwner.Count > 0 Then
                m_tsSeparator = New ToolStripSeparator
                colOwner.Add(m_tsSeparator)
            End If
            m_tsItem = CreateToolItem()
            colOwner.Add(m_tsItem)
            ApplyState()
            PlaceSubItems()
        End Sub

        Private Sub PlaceSubItems()
            Dim tsDropDown As ToolStripDropDownItem = TryCast(m_tsItem, ToolStripDropDownItem)
            If tsDropDown IsNot Nothing Then
                For Each objItem As BaseItem In m_colSubItems
                    objItem.Place(tsDropDown.DropDownItems, ItemHost.Menu)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Shows a sub-item added after this item was shown. A toolbar button that gets its first
        ''' sub-item is replaced by a drop-down button.
        ''' </summary>
        Friend Sub PlaceSubItem(ByVal objItem As BaseItem)
            Dim intIndex As Integer
            If m_tsItem Is Nothing Then
                Exit Sub
            End If
            If TypeOf m_tsItem Is ToolStripDropDownItem Then
                objItem.Place(CType(m_tsItem, ToolStripDropDownItem).DropDownItems, ItemHost.Menu)
            Else
                intIndex = m_colOwner.IndexOf(m_tsItem)
                m_colOwner.Remove(m_tsItem)
                m_tsItem.Dispose()
                m_tsItem = CreateToolItem()
                m_colOwner.Insert(intIndex, m_tsItem)
                ApplyState()
                PlaceSubItems()
            End If
        End Sub

        ''' <summary>
        ''' Copies the item's state to its shown ToolStripItem.
        ''' </summary>
        Friend Overridable Sub ApplyState()
            If m_tsItem Is Nothing Then
                Exit Sub
            End If
            m_tsItem.Enabled = m_blnEnabled
            m_tsItem.Visible = m_blnVisible
            m_tsItem.ToolTipText = m_strTooltip
            If m_intWidth > 0 Then
                m_tsItem.AutoSize = False
                m_tsItem.Width = m_intWidth
            End If
            If m_tsSeparator IsNot Nothing Then
                m_tsSeparator.Visible = m_blnVisible
            End If
        End Sub

        Friend Sub ApplyStateDeep()
            ApplyState()
            For Each objItem As BaseItem In m_colSubItems
                objItem.ApplyStateDeep()
            Next
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' A menu entry, or a toolbar button (a drop-down button when it has sub-items). Toolbar
    ''' buttons show their image, or their text when there is no image.
    ''' </summary>
    Public Class ButtonItem
        Inherits BaseItem

        Private m_colShortcuts As New List(Of eShortcut)
        Private m_blnChecked As Boolean
        Private m_intImageIndex As Integer = -1

        Public Sub New(ByVal name As String)
            MyBase.New(name)
        End Sub

        Public Sub New(ByVal name As String, ByVal text As String)
            MyBase.New(name)
            Me.Text = text
        End Sub

        ' Stored only.
        Public Property Category As String

        Public Property ImageIndex As Integer
            Get
                Return m_intImageIndex
            End Get
            Set(ByVal Value As Integer)
                m_intImageIndex = Value
                ApplyState()
            End Set
        End Property

        Public ReadOnly Property Shortcuts As List(Of eShortcut)
            Get
                Return m_colShortcuts
            End Get
        End Property

        ''' <summary>
        ''' Applies to every button with this Name. Clicking never changes it.
        ''' </summary>
        Public Property Checked As Boolean
            Get
                Return m_blnChecked
            End Get
            Set(ByVal Value As Boolean)
                SetOnTwins(Sub(objItem) If TypeOf objItem Is ButtonItem Then CType(objItem, ButtonItem).m_blnChecked = Value)
            End Set
        End Property

        Public Overrides Function Copy() As BaseItem
            Dim objCopy As ButtonItem = CType(MyBase.Copy(), ButtonItem)
            objCopy.m_colShortcuts = New List(Of eShortcut)(m_colShortcuts)
            Return objCopy
        End Function

        Friend Overrides Function CreateToolItem() As ToolStripItem
            Dim tsItem As ToolStripItem
            If m_eHost = ItemHost.Menu Then
                tsItem = New ToolStripMenuItem
            ElseIf SubItems.Count > 0 Then
                tsItem = New ToolStripDropDownButton
            Else
                tsItem = New ToolStripButton
            End If
            AddHandler tsItem.Click, AddressOf ToolItem_Click
            Return tsItem
        End Function

        Friend Overrides Sub ApplyState()
            Dim imgItem As Image
            MyBase.ApplyState()
            If m_tsItem Is Nothing Then
                Exit Sub
            End If
            m_tsItem.Text = Text
            imgItem = ItemImage(m_intImageIndex)
            m_tsItem.Image = imgItem
            If TypeOf m_tsItem Is ToolStripMenuItem Then
                CType(m_tsItem, ToolStripMenuItem).Checked = m_blnChecked
                If m_colShortcuts.Count > 0 Then
                    CType(m_tsItem, ToolStripMenuItem).ShortcutKeyDisplayString = TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(CType(CInt(m_colShortcuts(0)), Keys))
                End If
            Else
                If TypeOf m_tsItem Is ToolStripButton Then
                    CType(m_tsItem, ToolStripButton).Checked = m_blnChecked
                End If
                If imgItem Is Nothing Then
                    m_tsItem.DisplayStyle = ToolStripItemDisplayStyle.Text
                Else
                    m_tsItem.DisplayStyle = ToolStripItemDisplayStyle.Image
                End If
            End If
        End Sub

        Private Sub ToolItem_Click(ByVal sender As Object, ByVal e As EventArgs)
            RaiseClick()
        End Sub

    End Class

    ''' <summary>
    ''' A text label: on the toolbar, or a status bar panel (Stretch fills the free space).
    ''' </summary>
    Public Class LabelItem
        Inherits BaseItem

        Private m_eTextAlignment As StringAlignment = StringAlignment.Near
        Private m_clrBackColor As Color = Color.Empty

        Public Sub New(ByVal name As String)
            MyBase.New(name)
        End Sub

        ' Stored only.
        Public Property BorderType As eBorderType
        Public Property SingleLineColor As Color

        Public Property TextAlignment As StringAlignment
            Get
                Return m_eTextAlignment
            End Get
            Set(ByVal Value As StringAlignment)
                m_eTextAlignment = Value
                ApplyState()
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return m_clrBackColor
            End Get
            Set(ByVal Value As Color)
                m_clrBackColor = Value
                ApplyState()
            End Set
        End Property

        Friend Overrides Function CreateToolItem() As ToolStripItem
            If m_eHost = ItemHost.Status Then
                Return New ToolStripStatusLabel
            End If
            Return New ToolStripLabel
        End Function

        Friend Overrides Sub ApplyState()
            MyBase.ApplyState()
            If m_tsItem Is Nothing Then
                Exit Sub
            End If
            m_tsItem.Text = Text
            Select Case m_eTextAlignment
                Case StringAlignment.Center
                    m_tsItem.TextAlign = ContentAlignment.MiddleCenter
                Case StringAlignment.Far
                    m_tsItem.TextAlign = ContentAlignment.MiddleRight
                Case Else
                    m_tsItem.TextAlign = ContentAlignment.MiddleLeft
            End Select
            If Not m_clrBackColor.IsEmpty Then
                m_tsItem.BackColor = m_clrBackColor
            End If
            If TypeOf m_tsItem Is ToolStripStatusLabel Then
                CType(m_tsItem, ToolStripStatusLabel).Spring = Stretch
            End If
        End Sub

    End Class

    ''' <summary>
    ''' An editable combo box on the toolbar. Picking an entry, or pressing Enter after typing,
    ''' raises ItemClick. Text is only a caption and is not shown.
    ''' </summary>
    Public Class ComboBoxItem
        Inherits BaseItem

        Private m_tsCombo As ToolStripComboBox

        Public Sub New(ByVal name As String)
            MyBase.New(name)
            CreateCombo()
        End Sub

        Public ReadOnly Property ComboBoxEx As ComboBox
            Get
                Return m_tsCombo.ComboBox
            End Get
        End Property

        Public Property ComboWidth As Integer
            Get
                Return m_tsCombo.Width
            End Get
            Set(ByVal Value As Integer)
                m_tsCombo.Size = New Size(Value, m_tsCombo.Height)
            End Set
        End Property

        Private Sub CreateCombo()
            m_tsCombo = New ToolStripComboBox
            m_tsCombo.DropDownStyle = ComboBoxStyle.DropDown
            AddHandler m_tsCombo.SelectedIndexChanged, AddressOf Combo_SelectedIndexChanged
            AddHandler m_tsCombo.KeyDown, AddressOf Combo_KeyDown
        End Sub

        Public Overrides Function Copy() As BaseItem
            Dim objCopy As ComboBoxItem = CType(MyBase.Copy(), ComboBoxItem)
            objCopy.CreateCombo()
            Return objCopy
        End Function

        Friend Overrides Function CreateToolItem() As ToolStripItem
            Return m_tsCombo
        End Function

        Private Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseClick()
        End Sub

        Private Sub Combo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
                e.SuppressKeyPress = True
                RaiseClick()
            End If
        End Sub

    End Class

    ''' <summary>
    ''' A progress bar on the status bar. Value is kept between Minimum and Maximum.
    ''' </summary>
    Public Class ProgressBarItem
        Inherits BaseItem

        Private m_intMinimum As Integer = 0
        Private m_intMaximum As Integer = 100
        Private m_intValue As Integer = 0

        Public Sub New(ByVal name As String)
            MyBase.New(name)
        End Sub

        ' Stored only.
        Public Property Height As Integer

        Public Property Minimum As Integer
            Get
                Return m_intMinimum
            End Get
            Set(ByVal Value As Integer)
                m_intMinimum = Value
                Me.Value = m_intValue
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return m_intMaximum
            End Get
            Set(ByVal Value As Integer)
                m_intMaximum = Value
                Me.Value = m_intValue
            End Set
        End Property

        Public Property Value As Integer
            Get
                Return m_intValue
            End Get
            Set(ByVal Value As Integer)
                m_intValue = Math.Max(m_intMinimum, Math.Min(m_intMaximum, Value))
                ApplyState()
            End Set
        End Property

        Friend Overrides Function CreateToolItem() As ToolStripItem
            Return New ToolStripProgressBar
        End Function

        ''' <summary>
        ''' The shown bar runs from 0 to Maximum - Minimum and is repainted at once, because
        ''' generation runs without returning to the message loop.
        ''' </summary>
        Friend Overrides Sub ApplyState()
            Dim tsBar As ToolStripProgressBar = TryCast(m_tsItem, ToolStripProgressBar)
            MyBase.ApplyState()
            If tsBar Is Nothing Then
                Exit Sub
            End If
            tsBar.Value = 0
            tsBar.Maximum = Math.Max(m_intMaximum - m_intMinimum, 0)
            tsBar.Value = m_intValue - m_intMinimum
            tsBar.ProgressBar.Refresh()
        End Sub

    End Class

    ''' <summary>
    ''' Declared by the options dialog but never shown.
    ''' </summary>
    Public Class TabItem
        Inherits Component

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property Name As String
        Public Property Text As String

    End Class

#End Region

End Namespace
