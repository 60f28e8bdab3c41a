''' <summary>
''' each test joins a WizardPanel with three panels to a shown Form, as the example does.
''' </summary>
''' <remarks></remarks>
Public Class WizardPanelTests
    Implements IDisposable

    Private m_Form As New Form
    Private m_Wizard As New WizardPanel
    Private m_Panels() As Panel = {New Panel, New Panel, New Panel}
    ''' <summary>
    ''' Collects the ActiveUIIndex that each raised event reports, so a test can compare the whole
    ''' sequence at the end.
    ''' </summary>
    Private m_Left As New List(Of Integer)

    Public Sub New()
        m_Wizard.UIPanels = m_Panels
        m_Form.Controls.Add(m_Wizard)
        ' The form is shown so that Visible can report the panels' own state, because a control on
        ' a hidden form reports Visible as False.
        m_Form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Form.Dispose()
    End Sub

    Private Sub AssertShown(ByVal index As Integer)
        ' The active panel is expected to be the wizard's child at Controls(0), not just one of
        ' its children.
        Assert.Same(m_Panels(index), m_Wizard.Controls(0))
        Assert.True(m_Panels(index).Visible AndAlso m_Panels(index).Enabled)
    End Sub

    <Fact>
    Public Sub UIPanelsDocksPanelsKeepsThemOnNothingAndClearsOnEmpty()
        Assert.All(m_Panels, Sub(p) Assert.True(p.Dock = DockStyle.Fill AndAlso p.Parent Is m_Wizard))
        m_Wizard.UIPanels = Nothing
        ' Assigning Nothing leaves the current panels in place, while assigning an empty array
        ' clears them to Nothing.
        Assert.Same(m_Panels, m_Wizard.UIPanels)
        m_Wizard.UIPanels = New Panel() {}
        Assert.Null(m_Wizard.UIPanels)
    End Sub

    <Fact>
    Public Sub StartWizardShowsTheFirstPanelAlsoAfterNextUI()
        m_Wizard.StartWizard(m_Form)
        AssertShown(0)
        m_Wizard.NextUI()
        ' Calling StartWizard again after a move returns to index 0 rather than staying on the
        ' current panel.
        m_Wizard.StartWizard(m_Form)
        AssertShown(0)
    End Sub

    <Fact>
    Public Sub NextUIMovesOnRaisesOnNextUIAndStaysOnTheLast()
        AddHandler m_Wizard.OnNextUI, Sub(e) m_Left.Add(e.ActiveUIIndex)
        m_Wizard.StartWizard(m_Form)
        m_Wizard.NextUI()
        AssertShown(1)
        m_Wizard.NextUI()
        m_Wizard.NextUI()
        AssertShown(2)
        ' Each event reports the index before the move, so three Next calls give 0, 1 and 2, and
        ' the last call still raises the event even though panel 2 stays.
        Assert.Equal({0, 1, 2}, m_Left)
    End Sub

    <Fact>
    Public Sub PreviosUIMovesBackRaisesOnPrevUIAndStaysOnTheFirst()
        AddHandler m_Wizard.OnPrevUI, Sub(e) m_Left.Add(e.ActiveUIIndex)
        m_Wizard.StartWizard(m_Form)
        m_Wizard.NextUI()
        m_Wizard.PreviosUI()
        AssertShown(0)
        m_Wizard.PreviosUI()
        AssertShown(0)
        ' Going back from index 1 reports 1; the extra call on index 0 still reports 0 and stays
        ' there.
        Assert.Equal({1, 0}, m_Left)
    End Sub

    <Fact>
    Public Sub AHandlerThatClearsCanMoveNextUIKeepsThePanel()
        m_Wizard.StartWizard(m_Form)
        m_Wizard.NextUI()
        AddHandler m_Wizard.OnNextUI, Sub(e) e.CanMoveNextUI = False
        ' OnPrevUI uses the same CanMoveNextUI flag, so clearing it also blocks moving back.
        AddHandler m_Wizard.OnPrevUI, Sub(e) e.CanMoveNextUI = False
        m_Wizard.NextUI()
        AssertShown(1)
        m_Wizard.PreviosUI()
        AssertShown(1)
    End Sub

    <Fact>
    Public Sub APanelDisposedElsewhereDropsOut()
        m_Panels(1).Dispose()
        ' Disposing a panel elsewhere removes it from UIPanels and keeps the order of the rest.
        Assert.Equal({m_Panels(0), m_Panels(2)}, m_Wizard.UIPanels)
        m_Wizard.UIPanels = {m_Panels(2)}
        ' Panel 0 is no longer in the list, so disposing it leaves the list unchanged.
        m_Panels(0).Dispose()
        Assert.Equal({m_Panels(2)}, m_Wizard.UIPanels)
    End Sub

    <Fact>
    Public Sub DisposingTheWizardDisposesItsPanels()
        m_Wizard.Dispose()
        Assert.All(m_Panels, Sub(p) Assert.True(p.IsDisposed))
    End Sub

    <Fact>
    Public Sub AWizardWithoutPanelsPaintsItsName()
        Dim empty As New WizardPanel
        m_Form.Controls.Add(empty)
        Using bmp As New Bitmap(empty.Width, empty.Height)
            empty.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
            ' Pixel i is read at x = i Mod width, y = i \ width; with a width of 100, i = 250
            ' gives (50, 2). Any pixel that differs from BackColor shows that something was drawn.
            Assert.True(Enumerable.Range(0, bmp.Width * bmp.Height).Any( _
                Function(i) bmp.GetPixel(i Mod bmp.Width, i \ bmp.Width).ToArgb() <> empty.BackColor.ToArgb()))
        End Using
    End Sub
End Class
