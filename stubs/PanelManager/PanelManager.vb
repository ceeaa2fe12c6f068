' Stand-in for the PanelManager.Controls library (tab-less panel switcher control).
' Only the members KT3D_H2O uses: a PanelManager holds ManagedPanels (added with Controls.Add)
' and shows one of them at a time, chosen by SelectedIndex or SelectedPanel; a change of the
' choice raises SelectedIndexChanged.
Namespace Controls

    Public Class PanelManager
        Inherits Control

        Private m_panels As New ManagedPanelCollection
        Private m_index As Integer = -1

        Public Event SelectedIndexChanged As EventHandler

        Public ReadOnly Property ManagedPanels() As ManagedPanelCollection
            Get
                Return m_panels
            End Get
        End Property

        Public Property SelectedIndex() As Integer
            Get
                Return m_index
            End Get
            Set(ByVal value As Integer)
                Dim changed As Boolean = value <> m_index
                m_index = value
                ShowSelected()
                If changed Then RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property SelectedPanel() As ManagedPanel
            Get
                If m_index < 0 Or m_index >= m_panels.Count Then Return Nothing
                Return m_panels(m_index)
            End Get
            Set(ByVal value As ManagedPanel)
                SelectedIndex = m_panels.IndexOf(value)
            End Set
        End Property

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If TypeOf e.Control Is ManagedPanel Then
                m_panels.Add(e.Control)
                e.Control.Dock = DockStyle.Fill
                If m_index < 0 Then m_index = 0
                ShowSelected()
            End If
        End Sub

        Protected Overrides Sub OnControlRemoved(ByVal e As ControlEventArgs)
            MyBase.OnControlRemoved(e)
            If TypeOf e.Control Is ManagedPanel Then
                m_panels.Remove(e.Control)
                ShowSelected()
            End If
        End Sub

        Private Sub ShowSelected()
            For i As Integer = 0 To m_panels.Count - 1
                m_panels(i).Visible = (i = m_index)
            Next
        End Sub
    End Class

    Public Class ManagedPanel
        Inherits ScrollableControl
    End Class

    Public Class ManagedPanelCollection
        Private m_list As New List(Of ManagedPanel)

        Public ReadOnly Property Count() As Integer
            Get
                Return m_list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ManagedPanel
            Get
                Return m_list(index)
            End Get
        End Property

        Friend Sub Add(ByVal panel As ManagedPanel)
            m_list.Add(panel)
        End Sub

        Friend Sub Remove(ByVal panel As ManagedPanel)
            m_list.Remove(panel)
        End Sub

        Friend Function IndexOf(ByVal panel As ManagedPanel) As Integer
            Return m_list.IndexOf(panel)
        End Function
    End Class

End Namespace
