Imports System.Data.OleDb

''' <summary>
''' Checks the shared data helpers (OpenDataSet, OpenDataTable, UpdateDataTable, ExecuteQuery and
''' GetNextAutoNo) against a caltetro.db rebuilt before each test. The SQL is written in the Jet
''' dialect the forms send, with # date literals, "Delete *", Top, Left and Format, so the tests
''' show that it runs unchanged. One test follows a single DataRow through insert, update and
''' delete, and each step is confirmed by reading the table back.
''' </summary>
<TestFixture> Public Class DCommonTests
    <SetUp> Public Sub SetUp()
        FreshDatabase()
    End Sub

    <Test> Public Sub RowsAreAddedChangedAndDeletedThroughUpdateDataTable()
        Dim DSet As New DataSet
        OpenDataSet("WMP", "Select * from WMP", DSet)
        Dim DT As DataTable = DSet.Tables("WMP")
        Dim Row As DataRow = DT.NewRow()
        Row("ID") = GetNextAutoNo("WMP", "ID") : Row("Global_ID") = "AF-1_20240305" : Row("Observation_Date") = #3/5/2024#
        DT.Rows.Add(Row)
        ' This computed column has no counterpart in WMP, yet the update below is still expected
        ' to write the row.
        DT.Columns.Add("NotInTheDatabase", GetType(String), "Global_ID + '!'")
        ' 1 is the number of rows written, here the single added row.
        Assert.AreEqual(1, UpdateDataTable(DT))
        Assert.AreEqual(#3/5/2024#, OpenDataTable("T", "Select * from WMP").Rows(0)("Observation_Date"))

        Row("Global_ID") = "AF-1_20240306"
        ' The second update passes the SELECT text explicitly instead of relying on the one used
        ' to fill the table.
        UpdateDataTable(DT, "Select * from WMP")
        Assert.AreEqual("AF-1_20240306", OpenDataTable("T", "Select Global_ID from WMP where ID=1").Rows(0)(0))

        Row.Delete()
        UpdateDataTable(DT)
        Assert.AreEqual(0, OpenDataTable("T", "Select * from WMP").Rows.Count)
    End Sub

    <Test> Public Sub JetSqlRunsAsTheFormsSendIt()
        ExecuteQuery("Insert into WMP (Global_ID, dorvomex_id, Observation_Date) values ('A_1', 'AF-1', '2024-03-05 00:00:00')")
        ExecuteQuery("Insert into WMP (Global_ID, dorvomex_id, Observation_Date) values ('B_1', 'PK-1', '2024-03-06 00:00:00')")
        ' Sorting by date descending puts B_1 (6 March, PK-1) first. Left(...,2) gives "PK" and
        ' Format gives "06-03-2024", and "top 1" must cut the result to that single row.
        Dim DT As DataTable = OpenDataTable("T", "SELECT top 1 Left([DORVOMEX_ID],2) AS Country, Format(Observation_Date,'DD-MM-YYYY') AS Day FROM WMP order by Observation_Date desc")
        Assert.AreEqual({"PK", "06-03-2024"}, DT.Rows(0).ItemArray)
        Assert.AreEqual(1, DT.Rows.Count)
        ' The Jet literal #06/Mar/2024# matches only B_1, so one row goes, and the next statement
        ' removes the remaining A_1.
        Assert.AreEqual(1, ExecuteQuery("Delete * from WMP where Observation_Date>=#06/Mar/2024#"))
        Assert.AreEqual(1, ExecuteQuery("Delete * from WMP"))
    End Sub

    <Test> Public Sub GetNextAutoNoStartsAtOneAndFollowsTheMaximum()
        ExecuteQuery("Delete * from WMP")
        Assert.AreEqual(1, GetNextAutoNo("WMP", "ID"))
        ExecuteQuery("Insert into WMP (ID, Global_ID) values (41, 'A_1')")
        ' With the table emptied, the first number is 1. After an ID of 41 is inserted, the next
        ' is 41 + 1 = 42.
        Assert.AreEqual(42, GetNextAutoNo("WMP", "ID", ""))
    End Sub

    <Test> Public Sub RepeatedJoinColumnsKeepJetNames()
        ' In this self-join, columns named in both halves must take Jet's "alias.column" names.
        ' Columns that appear only once, such as Passwords from b.*, keep their plain names.
        Dim DT As DataTable = OpenDataTable("T", "SELECT a.User_NCode, a.User_ACode, b.* FROM User_Master AS a INNER JOIN User_Master b ON a.User_NCode = b.User_NCode")
        Assert.IsTrue(DT.Columns.Contains("a.User_NCode"))
        Assert.IsTrue(DT.Columns.Contains("b.User_NCode"))
        Assert.IsTrue(DT.Columns.Contains("Passwords"))
        Assert.IsFalse(DT.Columns.Contains("User_NCode"))
    End Sub
End Class
