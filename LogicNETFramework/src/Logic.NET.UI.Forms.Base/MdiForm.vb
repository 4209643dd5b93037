Imports System.Drawing
Imports System.Windows.Forms
Imports Logic.NET.Shared

Namespace Logic.NET.UI.Forms.Base

    ''' <summary>
    ''' The shell window: a side menu of the report entries of the login's package menu table,
    ''' with their Rpt_Cfg names, and the child forms it hosts. A menu click raises MenuItemClicked
    ''' with the entry's row (Rpt_Name, Rpt_Code, Class_Name).
    ''' </summary>
    Public Class MdiForm
        Inherits Form

        Public Enum MenuTypeEnum
            SideMenuStrip
        End Enum

        Public Event MenuItemClicked(ByVal Row As DataRowView)
        Public Event MenuLoadComplete()

        Private ReadOnly SideMenu As New ToolStrip With {.Dock = DockStyle.Left, .LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow, .GripStyle = ToolStripGripStyle.Hidden}
        Private ReadOnly MenuTables As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"LA", "Menu_Retails"}, {"LPH", "Menu_Ph"}, {"LFMCG", "Menu_Fmcg"}, {"LT", "Menu_Trade"}, {"LPOS", "Menu_POS"}, {"LACCT", "Menu_LAcct"}}

        Public Property PropMenuType As MenuTypeEnum
        ''' <summary>Close the hosted forms with the shell.</summary>
        Public Property PropAutoCloseMDI As Boolean

        Public Sub New()
            Text = "Logic Dashboard"
            IsMdiContainer = True
            WindowState = FormWindowState.Maximized
            Size = New Size(1200, 800)
            Controls.Add(SideMenu)
        End Sub

        ''' <summary>The package's report entries, one row per report: Rpt_Name, Rpt_Code, Class_Name.</summary>
        Public Function GetMenuRows() As DataTable
            Dim Table As String = Nothing
            If Not MenuTables.TryGetValue(SharedMethods.ClsLOGICGlobal.Cod_SoftwarePackage, Table) Then Table = "Menu_P"
            Dim Menus As DataTable = SharedMethods.DbCompanyInfo.ExecuteQuery("SELECT Rpt_Category, Class_Name FROM " & Table & " WHERE Prog_Category = 'RPT' ORDER BY Code")
            Dim Rows As New DataTable
            Rows.Columns.Add("Rpt_Name", GetType(String))
            Rows.Columns.Add("Rpt_Code", GetType(Integer))
            Rows.Columns.Add("Class_Name", GetType(String))
            For Each Entry As DataRow In Menus.Rows
                For Each Cfg As DataRow In SharedMethods.DbLogicDb.ExecuteQuery("SELECT Rpt_Name, Rpt_Code FROM Rpt_Cfg WHERE Rpt_Category = @p0", Entry("Rpt_Category")).Rows
                    Rows.Rows.Add(Cfg("Rpt_Name"), Cfg("Rpt_Code"), Entry("Class_Name"))
                Next
            Next
            Return Rows
        End Function

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            For Each Row As DataRowView In GetMenuRows().DefaultView
                Dim Entry As DataRowView = Row
                SideMenu.Items.Add(New ToolStripButton(CStr(Row("Rpt_Name")), Nothing, Sub() RaiseEvent MenuItemClicked(Entry)))
            Next
            RaiseEvent MenuLoadComplete()
        End Sub

        ''' <summary>Hosts Frm as a child window; Nothing is ignored.</summary>
        Public Sub ShowForm(ByVal Frm As Form)
            If Frm Is Nothing Then Exit Sub
            Frm.MdiParent = Me
            Frm.Show()
            Frm.Activate()
        End Sub

        Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
            If PropAutoCloseMDI Then
                For Each Child In MdiChildren
                    Child.Close()
                Next
            End If
            MyBase.OnFormClosing(e)
        End Sub
    End Class

End Namespace
