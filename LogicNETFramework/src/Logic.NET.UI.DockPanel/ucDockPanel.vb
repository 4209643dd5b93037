Imports System.Windows.Forms
Imports WeifenLuo.WinFormsUI.Docking

Namespace Logic.NET.UI.DockPanel

    Public Enum enumDockState
        Document = DockState.Document
    End Enum

    ''' <summary>A DockPanelSuite dock panel that also shows plain forms as dock documents.</summary>
    Public Class ucDockPanel
        Inherits WeifenLuo.WinFormsUI.Docking.DockPanel

        ''' <summary>Kept for the designer: DockPanelSuite 3.1.1 takes the skin from its Theme only.</summary>
        Public Shadows Property Skin As DockPanelSkin
        ''' <summary>Kept for the designer: DockPanelSuite 3.1.1 has no document index window.</summary>
        Public Property DoNotShowIndexWindow As Boolean

        ''' <summary>Shows Frm inside a dock content in the given state; HideOnClose keeps it when its tab is closed.</summary>
        Public Sub DockForm(ByVal Frm As Form, ByVal State As enumDockState, ByVal HideOnClose As Boolean)
            Dim Content As New DockContent With {.Text = Frm.Text, .TabText = Frm.Text, .HideOnClose = HideOnClose}
            Frm.TopLevel = False
            Frm.FormBorderStyle = FormBorderStyle.None
            Frm.Dock = DockStyle.Fill
            Content.Controls.Add(Frm)
            AddHandler Content.FormClosed, Sub() Frm.Close()
            Content.Show(Me, CType(State, DockState))
            Frm.Show()
        End Sub
    End Class

End Namespace
