Imports System.ComponentModel
''' <summary>
''' a control that manages multiple control to act as an windows wizard
''' </summary>
''' <remarks></remarks>
<DefaultEvent("OnNextUI")>
Public Class WizardPanel
    Inherits UserControl

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' occurs when the UI is about to be changed to the next one.
    ''' </summary>
    ''' <param name="e">contains CanMoveNextUI and the index of the active UI.</param>
    ''' <remarks></remarks>
    Public Event OnNextUI(ByVal e As OnUIChangeEventArgs)
    ''' <summary>
    ''' occurs when the UI is about to be back to the previous one.
    ''' </summary>
    ''' <param name="e">contains CanMoveNextUI and the index of the active UI.</param>
    ''' <remarks></remarks>
    Public Event OnPrevUI(ByVal e As OnUIChangeEventArgs)

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        If m_UIPanels Is Nothing Then
            With e.Graphics
                Dim font As Font = New Font("Verdana", 10)
                Dim rect As Rectangle = New Rectangle(0, 0, Me.Width, Me.Height)
                .DrawString(Me.Name, font, Brushes.Black, rect)
                font.Dispose()
            End With
        End If
    End Sub

    <ImmutableObject(True)> <Browsable(True)> _
    Public Property UIPanels() As Panel()
        Get
            Return m_UIPanels
        End Get
        Set(ByVal value As Panel())
            ' Nothing is ignored and the current panels are kept. An empty array clears the list,
            ' so navigation returns early.
            If value Is Nothing Then
                Return
            End If
            If value.Length <= 0 Then
                m_UIPanels = Nothing
            Else
                m_UIPanels = value
                ' All panels are docked to fill and stacked. Only the one brought to front is
                ' seen.
                Me.Controls.Clear()
                For Each p As Panel In m_UIPanels
                    p.Dock = DockStyle.Fill
                    p.AutoScroll = True
                    p.BackColor = Color.FromKnownColor(KnownColor.Control)
                    ' When a panel is disposed elsewhere, it is dropped from the list.
                    AddHandler p.Disposed, AddressOf PanelDisposed
                    Me.Controls.Add(p)
                Next
            End If
        End Set
    End Property

    Private Sub PanelDisposed(ByVal sender As Object, ByVal e As EventArgs)
        Dim pan As Panel = DirectCast(sender, Panel)
        Dim counter = 0

        ' A panel that is no longer in the list (UIPanels was set again) is ignored.
        If m_UIPanels Is Nothing OrElse Array.IndexOf(m_UIPanels, pan) < 0 Then
            Return
        End If
        ' The upper bound is Length - 2, so the new array has one slot fewer than the old one. For
        ' example, 3 panels give arr(1), which holds the 2 that remain. With a single panel the
        ' bound is -1, giving an empty array that the check below turns into Nothing.
        Dim arr(m_UIPanels.Length - 2) As Panel
        For i As Integer = 0 To m_UIPanels.Length - 1
            If m_UIPanels(i) IsNot pan Then
                arr(counter) = m_UIPanels(i)
                counter += 1
            End If
        Next
        If arr.Length <= 0 Then
            arr = Nothing
        End If
        m_UIPanels = arr
    End Sub

    Public Sub StartWizard(ByRef frm As System.Windows.Forms.Form)
        If m_UIPanels Is Nothing Then
            Return
        End If
        m_form = frm
        ' This always restarts at the first panel.
        m_ActiveUIIndex = 0
        m_ActiveUI = m_UIPanels(m_ActiveUIIndex)
        m_ActiveUI.Enabled = True
        m_ActiveUI.Visible = True
        m_ActiveUI.BringToFront()
    End Sub

    Public Sub NextUI()
        If m_UIPanels Is Nothing Then
            Return
        End If
        Dim e As New OnUIChangeEventArgs(Me.m_ActiveUIIndex, m_ActiveUI)
        ' Defaults to True. A handler sets it to False to cancel the move.
        e.CanMoveNextUI = True

        RaiseEvent OnNextUI(e)
        If e.CanMoveNextUI Then
            ' The host form fades out over 100 ms before the panels swap and fades back in
            ' afterwards. m_form is set only in StartWizard, so that must run first.
            AnimateWindow(m_form.Handle.ToInt32, 100, AnimateStyles.Hide Or AnimateStyles.Blend)
            m_ActiveUI.Enabled = False
            m_ActiveUI.Visible = False
            m_ActiveUIIndex += 1
            ' On the last panel the index stays put. OnNextUI is still raised and the same panel
            ' is hidden and shown again.
            If m_ActiveUIIndex >= m_UIPanels.Length Then
                m_ActiveUIIndex = m_UIPanels.Length - 1
            End If
            m_ActiveUI = m_UIPanels(m_ActiveUIIndex)
            m_ActiveUI.Enabled = True
            m_ActiveUI.Visible = True
            m_ActiveUI.BringToFront()
            m_ActiveUI.Focus()
            AnimateWindow(m_form.Handle.ToInt32, 100, AnimateStyles.Blend)
        End If
    End Sub

    Public Sub PreviosUI()
        If m_UIPanels Is Nothing Then
            Return
        End If
        Dim e As New OnUIChangeEventArgs(Me.m_ActiveUIIndex, m_ActiveUI)
        ' The same flag cancels a backward move.
        e.CanMoveNextUI = True

        RaiseEvent OnPrevUI(e)
        If e.CanMoveNextUI Then

            AnimateWindow(m_form.Handle.ToInt32, 100, AnimateStyles.Hide Or AnimateStyles.Blend)
            m_ActiveUI.Enabled = False
            m_ActiveUI.Visible = False
            m_ActiveUIIndex -= 1
            ' On the first panel the index stays at 0.
            If m_ActiveUIIndex <= 0 Then
                m_ActiveUIIndex = 0
            End If
            m_ActiveUI = m_UIPanels(m_ActiveUIIndex)
            m_ActiveUI.Enabled = True
            m_ActiveUI.Visible = True
            m_ActiveUI.BringToFront()
            m_ActiveUI.Focus()
            AnimateWindow(m_form.Handle.ToInt32, 100, AnimateStyles.Blend)
        End If
    End Sub

    Private Declare Auto Function AnimateWindow Lib "user32.dll" _
    (ByVal hWnd As Integer, ByVal dwTime As Integer, _
    ByVal dwFlags As Integer) As Boolean
    ''' <summary>
    ''' specifying the type of animation.
    ''' </summary>
    ''' <remarks>These values are the Win32 AnimateWindow flags and are passed as given.</remarks>
    Public Enum AnimateStyles As Integer
        ''' <summary>
        ''' slide animation
        ''' </summary>
        Slide = &H40000
        Activate = &H20000
        ''' <summary>
        ''' fade animation
        ''' </summary>
        ''' <remarks></remarks>
        Blend = &H80000
        Hide = &H10000
        Center = &H10
        HOR_Positive = &H1
        HOR_Negative = &H2
        VER_Positive = &H4
        VER_Negative = &H8
    End Enum

    <Browsable(False)> _
    Private m_UIPanels As Panel()
    <Browsable(False)> _
    Private m_ActiveUI As Panel
    <Browsable(False)> _
    Private m_ActiveUIIndex As Integer

    Private m_form As Form

End Class

''' <summary>
''' contains the active ui and the index.
''' </summary>
''' <remarks></remarks>
Public Class OnUIChangeEventArgs

    Public Sub New(ByVal ActiveUIIndex As Integer, ByVal ActiveUI As Panel)
        Me.m_ActiveUIIndex = ActiveUIIndex
        Me.m_ActiveUI = ActiveUI
    End Sub

    Private m_CanMoveNextUI As Boolean
    Public Property CanMoveNextUI() As Boolean
        Get
            Return m_CanMoveNextUI
        End Get
        Set(ByVal value As Boolean)
            m_CanMoveNextUI = value
        End Set
    End Property

    Private m_ActiveUIIndex As Integer
    Public ReadOnly Property ActiveUIIndex() As Integer
        Get
            Return m_ActiveUIIndex
        End Get
    End Property

    Private m_ActiveUI As Panel
    Public ReadOnly Property ActiveUI() As Panel
        Get
            Return m_ActiveUI
        End Get
    End Property

End Class
