Imports System.Reflection
Imports HostStandIn
Imports ISH.BLL.LROOE
Imports ISH.XMLStructure
Imports ISH.XMLStructure.XMLDocument

''' <summary>
''' Base of the tests: the test database reset to testdata.sql, the plug-in started by the host stand-in
''' as the host program joins it, and message boxes and dialogs answered as a user would.
''' </summary>
Public MustInherit Class PlugInTest

    Protected Host As HostProgram
    Protected Main As GarlaRen.ParkMain
    ''' <summary>The texts of the message boxes answered so far.</summary>
    Protected ReadOnly Boxes As New List(Of String)

    Private ReadOnly m_Pending As New List(Of Func(Of Form, Boolean))
    Private WithEvents m_Timer As New Timer() With {.Interval = 50}

    Protected Shared ReadOnly Db As New ISHDataSource(ISHDataSource.ConnectionStringFromSetting())

    <SetUp>
    Public Sub ResetData()
        LROOESecurityProvider.Reset()
        Db.RunQuery(IO.File.ReadAllText(IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "testdata.sql")))
        Boxes.Clear()
        m_Pending.Clear()
        m_Timer.Start()
    End Sub

    <TearDown>
    Public Sub CloseHost()
        m_Timer.Stop()
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            If f IsNot Nothing AndAlso Not f.IsDisposed AndAlso (Host Is Nothing OrElse (f IsNot Host.MainForm AndAlso f IsNot Host.ContainerForm)) Then f.Close()
        Next
        If Host IsNot Nothing Then Host.Close()
        Host = Nothing
        Main = Nothing
    End Sub

    ''' <summary>Starts the plug-in in the host stand-in on a drawing (default: the demo drawing).</summary>
    Protected Function Start(Optional drawing As XMLDoc = Nothing, Optional dataSourceName As String = HostProgram.DefaultDataSourceName) As GarlaRen.ParkMain
        Host = New HostProgram(IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "GarlaRen.dll"), drawing, dataSourceName)
        Main = CType(Host.Start(), GarlaRen.ParkMain)
        Application.DoEvents()
        Return Main
    End Function

    ''' <summary>A field of an object by its name (designer controls, menu items, members): WithEvents fields are
    ''' properties, the others plain fields.</summary>
    Protected Shared Function Field(Of T)(owner As Object, name As String) As T
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly
        Dim tp As Type = owner.GetType()
        Do While tp IsNot Nothing
            Dim p As PropertyInfo = tp.GetProperty(name, flags)
            If p IsNot Nothing Then Return CType(p.GetValue(owner, Nothing), T)
            Dim f As FieldInfo = tp.GetField(name, flags)
            If f IsNot Nothing Then Return CType(f.GetValue(owner), T)
            tp = tp.BaseType
        Loop
        Throw New ArgumentException("no member " & name & " in " & owner.GetType().Name)
    End Function

    ''' <summary>A control, menu item or field of the plug-in.</summary>
    Protected Function Ctl(Of T)(name As String) As T
        Return Field(Of T)(Main, name)
    End Function

    ''' <summary>Calls a non-public method as the plug-in's own code would (protected On... event raisers).</summary>
    Protected Shared Function Raise(owner As Object, method As String, ParamArray args As Object()) As Object
        Dim tp As Type = owner.GetType()
        Do While tp IsNot Nothing
            Dim m As MethodInfo = tp.GetMethod(method, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            If m IsNot Nothing Then Return m.Invoke(owner, args)
            tp = tp.BaseType
        Loop
        Throw New ArgumentException("no method " & method & " in " & owner.GetType().Name)
    End Function

    ''' <summary>A click in the middle of the cell, as Mono's message loop hands it to the grid (button down, button up):
    ''' the grid's own mouse handling raises MouseDown, MouseClick, CellContentClick, the context menu and MouseUp.</summary>
    Protected Shared Sub ClickCell(c As DataGridViewCell, Optional button As MouseButtons = MouseButtons.Left)
        Dim grid As DataGridView = c.DataGridView
        Dim r As Rectangle = grid.GetCellDisplayRectangle(c.ColumnIndex, c.RowIndex, False)
        Dim at As New IntPtr((r.Y + r.Height \ 2) << 16 Or (r.X + r.Width \ 2))
        Dim right As Boolean = button = MouseButtons.Right
        Raise(grid, "WndProc", Message.Create(grid.Handle, If(right, &H204, &H201), New IntPtr(If(right, 2, 1)), at)) ' WM_xBUTTONDOWN
        Raise(grid, "WndProc", Message.Create(grid.Handle, If(right, &H205, &H202), IntPtr.Zero, at)) ' WM_xBUTTONUP
        Application.DoEvents()
    End Sub

    ''' <summary>The next message boxes are answered with these results, in order, as a user would.</summary>
    Protected Sub AnswerBoxes(ParamArray results As DialogResult())
        For Each r As DialogResult In results
            Dim answer As DialogResult = r
            m_Pending.Add(Function(f As Form)
                              If f.GetType().Name <> "MessageBoxForm" Then Return False
                              Boxes.Add(BoxText(f))
                              f.DialogResult = answer
                              Return True
                          End Function)
        Next
    End Sub

    ''' <summary>When a form of this type is shown, the action runs on it as the user (fills it in, clicks a button).</summary>
    Protected Sub WhenShown(Of TForm As Form)(action As Action(Of TForm))
        m_Pending.Add(Function(f As Form)
                          If Not TypeOf f Is TForm OrElse Not f.Visible Then Return False
                          action(CType(f, TForm))
                          Return True
                      End Function)
    End Sub

    ''' <summary>The text of a Mono message box.</summary>
    Private Shared Function BoxText(f As Form) As String
        Dim fi As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Return f.Text & ": " & If(fi Is Nothing, "", CStr(fi.GetValue(f)))
    End Function

    Private Sub m_Timer_Tick(sender As Object, e As EventArgs) Handles m_Timer.Tick
        If m_Pending.Count = 0 Then Return
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            If f Is Nothing OrElse f.IsDisposed Then Continue For
            If m_Pending(0)(f) Then
                m_Pending.RemoveAt(0)
                Return
            End If
        Next
    End Sub

    ''' <summary>Lets the window system and the answering timer run for a moment.</summary>
    Protected Shared Sub Pump(Optional milliseconds As Integer = 200)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>The data row behind a grid row.</summary>
    Protected Shared Function RowOf(grid As DataGridView, index As Integer) As DataRow
        Return CType(grid.Rows(index).DataBoundItem, DataRowView).Row
    End Function

    ''' <summary>The index of the first grid row whose column has this value.</summary>
    Protected Shared Function IndexOf(grid As DataGridView, column As String, value As Object) As Integer
        For Each r As DataGridViewRow In grid.Rows
            If r.DataBoundItem IsNot Nothing AndAlso CType(r.DataBoundItem, DataRowView).Row(column).ToString() = value.ToString() Then Return r.Index
        Next
        Return -1
    End Function

    ''' <summary>Department 1's rows of version 1 in the database: "pnum:ident" ordered.</summary>
    Protected Shared Function Users() As String
        Dim dt As DataTable = Query("SELECT PNUM, IDENT FROM T_FM_PARKPLATZ WHERE VERSION_ID = 1 AND ABT_ID = 1 ORDER BY PNUM, IDENT")
        Return String.Join("|", dt.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & ":" & r(1).ToString))
    End Function

    ''' <summary>Rows of a query on the test database.</summary>
    Protected Shared Function Query(sql As String) As DataTable
        Return Db.RunQuery(sql)
    End Function

End Class
