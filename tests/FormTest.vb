Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: Apartment(ApartmentState.STA)>

''' <summary>
''' Starts the purchase form on a fresh database as the program's start does, and answers the
''' modal windows it opens (message boxes, lookups) as a user would.
''' </summary>
Public MustInherit Class FormTest
    Protected Form As POUpdtPUR
    ''' <summary>The text of every modal window answered so far, in order.</summary>
    Protected ReadOnly Messages As New List(Of String)
    Private ReadOnly mAnswers As New Queue(Of Action(Of Form))
    Private ReadOnly mAnswered As New HashSet(Of Form)
    Private WithEvents mTimer As New System.Windows.Forms.Timer With {.Interval = 40}

    Protected Sub StartForm(Optional ByVal docType As String = Nothing)
        Dim db As String = Path.Combine(TestContext.CurrentContext.TestDirectory, "db")
        LoadSettings(If(docType Is Nothing, New String() {}, {docType}))
        Sql(File.ReadAllText(Path.Combine(db, "schema.sql")) & ";" & File.ReadAllText(Path.Combine(db, "data.sql")))
        ' The financial year always holds today, whatever day the tests run.
        sYearBegin = Today.AddMonths(-6)
        sYearEnd = Today.AddMonths(6)
        Form = New POUpdtPUR
        Form.Show()
        Application.DoEvents()
        mTimer.Start()
    End Sub

    <TearDown>
    Public Sub CloseForms()
        ' Leaving a field can still open a message while the forms close, so answers go on until then.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        mTimer.Stop()
    End Sub

    Protected Sub Sql(ByVal text As String, ByVal ParamArray args() As Object)
        Assert.AreEqual("", exec_sql(dsnCompType, dsnCompStr, text, args))
    End Sub

    Protected Function Rows(ByVal text As String, ByVal ParamArray args() As Object) As DataTable
        Return getdata(dsnCompType, dsnCompStr, text, args)
    End Function

    ''' <summary>The next modal window that opens is handed to this action.</summary>
    Protected Sub Answer(ByVal action As Action(Of Form))
        mAnswers.Enqueue(action)
    End Sub

    Protected Sub AnswerMsg(ByVal result As DialogResult)
        Answer(Sub(f) f.DialogResult = result)
    End Sub

    ''' <summary>Answers the next lookup by typing code into its search box and pressing OK.</summary>
    Protected Sub Pick(ByVal code As String)
        Answer(Sub(f)
                   Dim help As HelpForm = DirectCast(f, HelpForm)
                   help.txtFind.Text = code
                   help.cmdOK.PerformClick()
               End Sub)
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        For Each dlg As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If dlg Is Form OrElse Not dlg.Visible OrElse mAnswered.Contains(dlg) Then Continue For
            mAnswered.Add(dlg)
            Messages.Add(DialogText(dlg))
            ' A window that no test expected is recorded and dismissed, so no test hangs on it.
            If mAnswers.Count = 0 Then dlg.DialogResult = DialogResult.Cancel Else mAnswers.Dequeue()(dlg)
        Next
    End Sub

    Private Shared Function DialogText(ByVal dlg As Form) As String
        Dim text As String = dlg.Text
        For Each field As FieldInfo In dlg.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
            If field.FieldType Is GetType(String) Then text &= "|" & CStr(field.GetValue(dlg))
        Next
        Return text
    End Function

    Protected Sub AssertMessage(ByVal text As String)
        Assert.That(Messages.Any(Function(m) m.Contains(text)), "no message """ & text & """ among: " & String.Join(" / ", Messages))
    End Sub

    ''' <summary>Raises a control's event as the user's action would, e.g. "OnCellClick".</summary>
    Protected Shared Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    Protected Sub Click(ByVal button As ToolStripItem)
        Assert.IsTrue(button.Enabled, button.Name & " is off")
        button.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Types value into a line's cell and leaves it.</summary>
    Protected Sub EditCell(ByVal row As Integer, ByVal column As String, ByVal value As String)
        Dim grid As DataGridView = Form.DataGridView1
        grid.CurrentCell = grid.Rows(row).Cells(column)
        grid.BeginEdit(True)
        grid.EditingControl.Text = value
        grid.EndEdit()
        Application.DoEvents()
    End Sub

    Protected Function Cell(ByVal row As Integer, ByVal column As String) As Object
        Return Form.DataGridView1.Rows(row).Cells(column).Value
    End Function

    ''' <summary>Starts a new document with supplier 2001 and lines of (item, qty), in store 1.</summary>
    Protected Sub NewDocument(ByVal ParamArray lines() As Object)
        Click(Form.cmdNew)
        Form.corrcode.Text = "2001"
        For i As Integer = 0 To lines.Length - 1 Step 2
            Form.BAdd1.PerformClick()
            Dim row As Integer = Form.DataGridView1.Rows.Count - 1
            EditCell(row, "locacode", "1")
            EditCell(row, "itemcode", CStr(lines(i)))
            EditCell(row, "qty", CStr(lines(i + 1)))
        Next
    End Sub

    ''' <summary>Saves a new document as NewDocument fills it and returns its number.</summary>
    Protected Function SaveDocument(ByVal ParamArray lines() As Object) As String
        NewDocument(lines)
        Click(Form.cmdSav)
        Return Form.vochno.Text
    End Function

    ''' <summary>Loads a saved document through the Find lookup.</summary>
    Protected Sub Find(ByVal vochno As String)
        Pick(vochno)
        Click(Form.cmdFind)
    End Sub
End Class
