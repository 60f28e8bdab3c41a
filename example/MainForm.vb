''' <summary>
''' the library's example: a three step wizard that asks for a name on its first step.
''' </summary>
''' <remarks></remarks>
Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' WithEvents is what lets the Handles clause on m_Wizard_OnNextUI attach to this wizard's
    ''' OnNextUI event.
    ''' </summary>
    Private WithEvents m_Wizard As New WizardPanel With {.Dock = DockStyle.Fill}
    Private m_Name As New TextBox With {.Top = 30}

    Public Shared Sub Main()
        Application.Run(New MainForm)
    End Sub

    Public Sub New()
        Dim back As New Button With {.Text = "Back", .Dock = DockStyle.Left}
        Dim nxt As New Button With {.Text = "Next", .Dock = DockStyle.Right}
        Dim buttons As New Panel With {.Height = 30, .Dock = DockStyle.Bottom}
        buttons.Controls.AddRange({back, nxt})
        ' The buttons only forward clicks, so which step is shown and whether a move happens are
        ' decided inside WizardPanel and its event handlers.
        AddHandler back.Click, Sub() m_Wizard.PreviosUI()
        AddHandler nxt.Click, Sub() m_Wizard.NextUI()
        Dim pages(2) As Panel
        For i As Integer = 0 To 2
            pages(i) = New Panel
            pages(i).Controls.Add(New Label With {.Text = "Step " & (i + 1)})
        Next
        pages(0).Controls.Add(m_Name)
        ' The pages are assigned only after they are filled; the tests show the setter docks each
        ' page to fill the wizard and makes it a child.
        m_Wizard.UIPanels = pages
        Me.Controls.Add(m_Wizard)
        Me.Controls.Add(buttons)
        Me.Text = "WizardPanel example"
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        ' The first step is shown only once the form is on screen.
        m_Wizard.StartWizard(Me)
    End Sub

    Private Sub m_Wizard_OnNextUI(ByVal e As OnUIChangeEventArgs) Handles m_Wizard.OnNextUI
        ' OnNextUI fires for Next on every step, so an empty name keeps the wizard on its current
        ' step whichever step that is.
        e.CanMoveNextUI = m_Name.Text <> ""
    End Sub
End Class
