Imports System.Reflection

<TestFixture> Public Class IndicesTests
    ''' <summary>
    ''' Each fixture uses its own folder under the system temp path, so these tests do not share
    ''' files with other fixtures.
    ''' </summary>
    Private Work As String = Path.Combine(Path.GetTempPath(), "caltetro-indices")
    Private Main As FrmMain

    <SetUp> Public Sub SetUp()
        Main = Begin(Work)
        ' Before every test a new main form is started in Work and the test data is imported, so
        ' the changes each test makes to GeoDsetOrg, its columns or DBManageDset come from a fresh
        ' start.
        Import(Work, "", False)
        ' A prompt asking whether to load hazard zones gets Yes. Every other prompt gets OK.
        Answer = Function(Text) If(Text.StartsWith("Do you want to load hazard zone"), DialogResult.Yes, DialogResult.OK)
    End Sub

    <TearDown> Public Sub TearDown()
        CloseAllForms()
    End Sub

    Private Function OpenIndices() As frmIndices
        ClickMenu(Main, "&Data", "Indices")
        ' Single throws if no indices form, or more than one, is open after the menu click, so a
        ' form left over from an earlier step fails the test here.
        Return Main.MdiChildren.OfType(Of frmIndices).Single()
    End Function

    ''' <summary>Picks one value in a grid's header filter menu, as a user does.</summary>
    Private Sub FilterOn(ByVal Dgv As DataGridView, ByVal Column As String, ByVal Value As String)
        Dim Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        ' OnColumnHeaderMouseClick is protected, so it is called through reflection. Row index -1
        ' marks the header cell, and the event is a single right click at (5, 5). Invoke on a
        ' virtual method dispatches to the grid's own override, so the grid's filter menu opens.
        GetType(DataGridView).GetMethod("OnColumnHeaderMouseClick", Flags).Invoke(Dgv, {New DataGridViewCellMouseEventArgs(Dgv.Columns(Column).Index, -1, 5, 5, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))})
        ' The filter list and apply item are private fields of the grid's runtime type, so they
        ' are read from Dgv.GetType() and not from DataGridView.
        Dim List As CheckedListBox = Dgv.GetType().GetField("_mList", Flags).GetValue(Dgv)
        For i As Integer = 0 To List.Items.Count - 1
            ' Only the entry equal to Value stays checked. If no entry matches, every entry is
            ' unchecked.
            List.SetItemChecked(i, List.Items(i) = Value)
        Next
        ' Clicking apply is what applies the checked values as the filter.
        CType(Dgv.GetType().GetField("_mApply", Flags).GetValue(Dgv), ToolStripItem).PerformClick()
    End Sub

    <Test> Public Sub TheDashboardCountsTheChosenHazard()
        Dim Frm As frmIndices = OpenIndices()
        ' Choosing the flood hazard is expected to refill the Dashboard table.
        Frm.cmbHazard.SelectedValue = "fld"
        Dim Dashboard As DataTable = GeoDsetOrg.Tables("Dashboard")
        ' Row 1 is the row the grid labels Vulnerability Medium. For the flood hazard it must hold
        ' one low and one high exposure and no medium.
        Assert.AreEqual({1, 0, 1}, {Dashboard.Rows(1)("ExpLow"), Dashboard.Rows(1)("ExpMedium"), Dashboard.Rows(1)("ExpHigh")})
        Assert.AreEqual(0, Dashboard.Rows(0)("ExpLow") + Dashboard.Rows(2)("ExpLow") + Dashboard.Rows(2)("ExpHigh"))
        Assert.AreEqual("Vulnerability Medium", Frm.dgvDB_New.Rows(1).Cells(1).Value)
    End Sub

    <Test> Public Sub ASettlementFilterNarrowsTheZoneGrids()
        Dim Frm As frmIndices = OpenIndices()
        ' Filtering the settlement grid must also narrow the activity zone and living zone grids
        ' to the chosen settlement.
        FilterOn(Frm.dgvVC, "stlmnt_n_en", "Beta Village")
        Assert.AreEqual(1, Frm.dgvVC.Rows.Count)
        Assert.AreEqual(1, Frm.dgvAZ.Rows.Count)
        ' Beta Village (110102) owns two of the four living zones in the test data, as the count
        ' after clearing confirms.
        Assert.AreEqual(2, Frm.dgvLZ.Rows.Count)
        Assert.IsTrue(Frm.dgvLZ.Rows.Cast(Of DataGridViewRow).All(Function(R) R.Cells("dorvomex_id").Value = 110102))
        Frm.btnClearFilter.PerformClick()
        Assert.AreEqual(4, Frm.dgvLZ.Rows.Count)
    End Sub

    <Test> Public Sub AComparisonMarksTheChangedCell()
        ' Serializing and then deserializing gives a separate DataSet, so renaming a settlement in
        ' Previous leaves GeoDsetOrg unchanged.
        Dim Previous As DataSet = DsetProtect.Deserialize(DsetProtect.Serialize(GeoDsetOrg, CALTETRO_File_Password), CALTETRO_File_Password)
        Previous.Tables("settlement").Select("dorvomex_id=110101")(0)("stlmnt_n_en") = "Alpha Old"
        Dim File As New DataSet
        ' The file is built in the same layout: table tDT with one OrgData column whose single row
        ' holds the serialized, password-protected dataset.
        File.Tables.Add("tDT").Columns.Add("OrgData")
        File.Tables(0).Rows.Add(DsetProtect.Serialize(Previous, CALTETRO_File_Password))
        DsetProtect.Save_XML_File(Path.Combine(Work, "previous.caltetro"), File, "", CALTETRO_File_Password)
        ' GeoDsetPre is emptied before the comparison, which then reads previous.caltetro.
        GeoDsetPre = New DataSet

        Dim Frm As frmIndices = OpenIndices()
        ' From here on every prompt gets Yes, and the queued path is used as the file the
        ' comparison opens.
        Answer = Function(Text) DialogResult.Yes
        Paths.Enqueue(Path.Combine(Work, "previous.caltetro"))
        Frm.btnComparison.PerformClick()
        Dim Row As DataGridViewRow = Frm.dgvVC.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells("dorvomex_id").Value = 110101)
        ' Only the cell whose value differs from the previous data is colored, and its tooltip
        ' shows the old value. Total_Population is unchanged, so it keeps no back color.
        Assert.AreEqual(Drawing.Color.LightCoral, Row.Cells("stlmnt_n_en").Style.BackColor)
        Assert.AreEqual("Alpha Old", Row.Cells("stlmnt_n_en").ToolTipText)
        Assert.AreEqual(Drawing.Color.Empty, Row.Cells("Total_Population").Style.BackColor)
    End Sub

    <Test> Public Sub EditingKeepsAnswersWithin0To100AndRecomputesTheScores()
        Dim Frm As frmIndices = OpenIndices()
        Dim Zone As DataRow = GeoDsetOrg.Tables("activity_zone").Select("dorvomex_id=110101")(0)
        Dim Risk As Double = GeoDsetOrg.Tables("settlement").Select("dorvomex_id=110101")(0)("mhz_Risk")
        Frm.btnCalculation.PerformClick()
        ' The first click switches the form into editing. Writing 150 is expected to trigger the 0
        ' to 100 check, which shows the message and stores 100.
        Zone("s1") = 150
        Assert.AreEqual("Kindly enter value within 0 to 100", Messages.Last())
        Assert.AreEqual(100, Zone("s1"))
        Zone("s1") = 0
        ' Setting s1 to 0 and clicking again ends editing, and the button text goes back to Enable
        ' Editing. The recomputed mhz_Risk of 110101 must then be lower than before.
        Frm.btnCalculation.PerformClick()
        Assert.AreEqual("Enable Editing", Frm.btnCalculation.Text)
        Assert.Less(GeoDsetOrg.Tables("settlement").Select("dorvomex_id=110101")(0)("mhz_Risk"), Risk)
    End Sub

    <Test> Public Sub ASettlementWithoutARiskScaleIsPaintedBlack()
        Dim Frm As frmIndices = OpenIndices()
        With GeoDsetOrg.Tables("settlement").Columns("mhz_Risk_Scale")
            ' mhz_Risk_Scale is a computed column, and computed columns are read-only. Clearing
            ' the expression and ReadOnly lets the test write a null into it.
            .Expression = "" : .ReadOnly = False
        End With
        GeoDsetOrg.Tables("settlement").Select("dorvomex_id=110101")(0)("mhz_Risk_Scale") = DBNull.Value
        ' Raising Activated through reflection makes the form repaint its grid from the changed
        ' table without a real window switch.
        GetType(Form).GetMethod("OnActivated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Frm, {EventArgs.Empty})
        Dim Row As DataGridViewRow = Frm.dgvVC.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells("dorvomex_id").Value = 110101)
        Assert.AreEqual(Drawing.Color.Black, Row.Cells("stlmnt_n_en").Style.BackColor)
    End Sub

    <Test> Public Sub AHiddenFieldIsShownWhenAllColumnsAreShown()
        ' Total_Population is marked hidden in DB_Management, but VisibleAllColumns must override
        ' that flag.
        DBManageDset.Tables("DB_Management").Select("Tables='settlement' AND Field_Name='Total_Population'")(0)("VisibleField") = False
        VisibleAllColumns = True
        Assert.IsTrue(OpenIndices().dgvVC.Columns("Total_Population").Visible)
    End Sub

    <Test> Public Sub AColumnDraggedToANewPlaceKeepsItsSettings()
        Dim Grid As New MyDataGridView.MyDGV
        Dim Frm As New Form
        Frm.Controls.Add(Grid)
        Frm.Show()
        With Grid.Columns(1)
            .Name = "Moved" : .Width = 150 : .ValueType = GetType(Integer)
        End With
        Grid.Rows(0).Cells(1).Value = 7
        Dim Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        ' This sets the drag source to column 1, as a drag start would, without a real mouse drag.
        GetType(MyDataGridView.MyDGV).GetField("DragDropSourceIndex", Flags).SetValue(Grid, 1)
        ' Row -1 gives the header cell of column 3. The rectangle is empty unless the grid is
        ' displayed, which is why the form is shown first.
        Dim Target As Drawing.Rectangle = Grid.GetCellDisplayRectangle(3, -1, False)
        ' DragEventArgs carries screen coordinates, so the point 5 pixels inside the header is
        ' converted with PointToScreen.
        Dim At As Drawing.Point = Grid.PointToScreen(New Drawing.Point(Target.X + 5, Target.Y + 5))
        GetType(MyDataGridView.MyDGV).GetMethod("OnDragDrop", Flags).Invoke(Grid, {New DragEventArgs(New DataObject(), 0, At.X, At.Y, DragDropEffects.Move, DragDropEffects.Move)})
        ' Name, width, value type and the cell value must all end up at index 3 together.
        Assert.AreEqual({"Moved", 150, GetType(Integer), 7}, {Grid.Columns(3).Name, Grid.Columns(3).Width, Grid.Columns(3).ValueType, Grid.Rows(0).Cells(3).Value})
    End Sub
End Class
