Imports System.Reflection
Imports System.Threading
Imports TelsaLia
Imports Xunit

''' <summary>
''' What Styring does, each through the real window as Main joins it, against data files in a
''' folder of the test's own that DATAGATE_DATA names.
''' </summary>
Public Class StyringTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh folder under the temp path for each test; the two paths below follow the layout
    ''' DBFile.Open reads, which is the database folder joined with the file's name and ".xml".
    ''' </summary>
    Private ReadOnly root As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    ''' <summary>
    ''' The permission file, one record per user and type, is the one the window rewrites, so the
    ''' tests check it after the window closes.
    ''' </summary>
    Private ReadOnly permissions As String = IO.Path.Combine(root, "FERLI-WinServer", "AMFIL", "AM0065P.xml")
    Private ReadOnly directory As String = IO.Path.Combine(root, "FERLI-WinServer", "IBFIL", "IN0000P.xml")

    ''' <summary>
    ''' The folders must exist before Put writes into them, and DATAGATE_DATA makes Database.Open
    ''' look under root instead of ./data.
    ''' </summary>
    Public Sub New()
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(permissions))
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(directory))
        Environment.SetEnvironmentVariable("DATAGATE_DATA", root)
        ' An empty directory file, so opening it succeeds in every test that neither writes its
        ' own nor deletes it.
        PutDirectory()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Recursive, because a test may leave a folder where a data file was.
        IO.Directory.Delete(root, True)
    End Sub

#Region "Data files and the window"
    ' A record is its fields joined by "|": user|name|type|J/N in AM0065P, user|name|address in
    ' IN0000P.
    Private Shared Sub Put(data As ASNA.DataGate.Client.AdgDataSet, path As String, records As String())
        ' Initialize comes first so that Tables(0) exists; Split gives one value per field, and an
        ' empty field such as the name in "ANNA||SEC|N" is stored as an empty string.
        data.Initialize()
        For Each record As String In records
            data.Tables(0).Rows.Add(record.Split("|"c))
        Next
        ' DBFile.Open reads this back with IgnoreSchema and inserts each row in key order, so the
        ' records can be written here in any order.
        data.WriteXml(path)
    End Sub

    Private Sub PutPermissions(ParamArray records As String())
        Put(New FerliWinServer.Styring_AM0065P(), permissions, records)
    End Sub

    Private Sub PutDirectory(ParamArray records As String())
        Put(New FerliWinServer.Styring_IN0000P(), directory, records)
    End Sub

    ''' <summary>
    ''' Reads the file as last saved; DBFile.Save writes its rows in key order, which is why the
    ''' expected arrays are sorted by user.
    ''' </summary>
    Private Function StoredPermissions() As String()
        Dim data As New FerliWinServer.Styring_AM0065P()
        data.Initialize()
        data.ReadXml(permissions, XmlReadMode.IgnoreSchema)
        ' Trim drops any blank padding of fixed-length fields, so the stored values compare with
        ' the short strings the tests wrote.
        Return data.Tables(0).Rows.Cast(Of DataRow)().Select(
            Function(r) String.Join("|", r.ItemArray.Select(Function(v) CStr(v).Trim()))).ToArray()
    End Function

    ''' <summary>Shows a new Styring on a thread of its own, runs the body, then closes it.</summary>
    Private Shared Sub Run(body As Action(Of Styring))
        Dim failure As Exception = Nothing
        ' Windows Forms controls need an STA thread, and the body runs on the thread that made
        ' them, so it can touch them directly; events are raised by calls, not by a message loop.
        Dim ui As New Thread(
            Sub()
                Try
                    Using form As New Styring()
                        form.Show()
                        body(form)
                        ' A body may already have closed the window, as Exit does.
                        If Not form.IsDisposed Then form.Close()
                    End Using
                Catch ex As Exception
                    failure = ex
                End Try
            End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ui.Join()
        ' Rethrows on the test thread with the original stack, so a failed Assert inside the body
        ' fails the test.
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Shared Function Find(Of T As Control)(form As Form, name As String) As T
        ' Searches nested controls too; indexing (0) throws when no control has the name, so a
        ' renamed control fails the test at once.
        Return DirectCast(form.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function Grid(form As Form) As DataGridView
        Return Find(Of DataGridView)(form, "dataGridLEYFI")
    End Function

    Private Shared Function Status(form As Form) As String
        Return Find(Of Label)(form, "Msg").Text
    End Function

    Private Shared Function PanelShown(form As Form) As Boolean
        ' The edit panel: the menu items show it, and a successful add, change or delete hides it.
        Return Find(Of GroupBox)(form, "groupbox1").Visible
    End Function

    ''' <summary>The grid's rows, each as user|name|type|J/N.</summary>
    Private Shared Function Listed(form As Form) As String()
        ' Cells are read by column name and trimmed, in the grid's own row order.
        Return Grid(form).Rows.Cast(Of DataGridViewRow)().Select(
            Function(r) String.Join("|", {"wANUSER", "wANNAFN", "wANTEGUND", "wANLEYFI"}.Select(
                Function(c) CStr(r.Cells(c).Value).Trim()))).ToArray()
    End Function

    ''' <summary>Right-click menu of the grid.</summary>
    Private Shared Sub Menu(form As Form, item As String)
        ' Runs the item's Click handler without showing the menu.
        Grid(form).ContextMenuStrip.Items(item).PerformClick()
    End Sub

    Private Shared Sub Click(form As Form, button As String)
        Find(Of Button)(form, button).PerformClick()
    End Sub

    Private Shared Sub SelectRow(form As Form, index As Integer)
        ' Makes the row current; the tests choose the row this way before a menu item or a
        ' double-click.
        Grid(form).CurrentCell = Grid(form).Rows(index).Cells("wANUSER")
    End Sub

    ''' <summary>Raises a grid event that no public call raises, through its protected On method.</summary>
    Private Shared Sub Raise(form As Form, method As String, args As EventArgs)
        ' These On methods are protected, so only reflection can call them on the grid.
        GetType(DataGridView).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic) _
            .Invoke(Grid(form), {args})
    End Sub

    Private Shared Sub Fill(form As Form, user As String, name As String, type As String, permission As String)
        Find(Of TextBox)(form, "txtwUSER").Text = user
        Find(Of TextBox)(form, "txtwNAFN").Text = name
        Find(Of TextBox)(form, "TxtwTEGUND").Text = type
        Find(Of ComboBox)(form, "cboLEYFI").Text = permission
    End Sub
#End Region

#Region "Start and list"
    <Fact>
    Public Sub MainListsRecordsInUserOrderAndFillsBlankNamesFromTheDirectory()
        PutPermissions("ZED|Zed Zedson|SEC|J", "ANNA||SEC|N", "BOB||ADM|J", "CARL||SEC|J")
        PutDirectory("ANNA|Anna Jonsdottir|anna@x", "CARL||carl@x")
        ' Main doesn't return until its window closes; the thread is a background thread so that a
        ' Main that never returns can't keep the test process alive.
        Dim ui As New Thread(AddressOf Styring.Main) With {.IsBackground = True}
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        Dim shown As String() = Nothing, choices As Object() = Nothing
        Dim deadline As Date = Date.Now.AddSeconds(30)
        Do While shown Is Nothing AndAlso ui.IsAlive AndAlso Date.Now < deadline
            Thread.Sleep(50)
            ' Application.OpenForms lists forms from every thread, and Invoke runs the check on
            ' the window's thread, since this thread may not touch its controls.
            Dim form As Styring = Application.OpenForms.OfType(Of Styring)().FirstOrDefault()
            ' The grid is bound at the end of Load.
            If form IsNot Nothing Then form.Invoke(
                Sub()
                    If Grid(form).DataSource Is Nothing Then Return
                    Try
                        shown = Listed(form)
                        choices = Find(Of ComboBox)(form, "cboLEYFI").Items.Cast(Of Object)().ToArray()
                    Finally
                        form.Close()
                    End Try
                End Sub)
        Loop
        ui.Join(TimeSpan.FromSeconds(30))

        ' ANNA is named from the directory; BOB isn't in it and CARL's name there is blank.
        Dim expected As String() = {"ANNA|Anna Jonsdottir|SEC|N", "BOB||ADM|J", "CARL||SEC|J", "ZED|Zed Zedson|SEC|J"}
        ' ZED was written first yet is listed last, and its own name is kept, as nobody named ZED
        ' is in the directory.
        Assert.Equal(expected, shown)
        Assert.Equal(New Object() {"J", "N"}, choices)
        ' The filled-in name is saved too, so the file comes back with ANNA named and in user
        ' order.
        Assert.Equal(expected, StoredPermissions())
    End Sub

    <Fact>
    Public Sub NoNamesAreFilledWhenTheDirectoryCannotBeOpened()
        PutPermissions("ANNA||SEC|N", "BOB|Bob|ADM|J")
        ' Removes the empty directory file that the constructor wrote, so opening the directory
        ' fails while the permission file still opens.
        IO.File.Delete(directory)
        Run(Sub(form) Assert.Equal({"ANNA||SEC|N", "BOB|Bob|ADM|J"}, Listed(form)))
        ' The file is unchanged, so no record was rewritten.
        Assert.Equal({"ANNA||SEC|N", "BOB|Bob|ADM|J"}, StoredPermissions())
    End Sub

    <Fact>
    Public Sub AnEmptyFileAsksForARightClick()
        PutPermissions()
        Run(Sub(form)
                Assert.Empty(Listed(form))
                ' Roughly "no records - right-click to create".
                Assert.Equal("Engar færslur til - hægri smella til að stofna !", Status(form))
            End Sub)
    End Sub
#End Region

#Region "Position by user"
    <Fact>
    Public Sub TypingAUserListsFromTheFirstUserNotLessThanIt()
        PutPermissions("ANNA|Anna|SEC|J", "BOB|Bob|ADM|J", "BOBBY|Bobby|SEC|N", "ZED|Zed|SEC|J")
        Run(Sub(form)
                ' Setting Text raises TextChanged at once; "bob" lists from BOB, whereas an
                ' ordinal comparison of the lower-case "bob" would put it after ZED and list
                ' nothing.
                Find(Of TextBox)(form, "txtWLeit").Text = "bob"
                Assert.Equal({"BOB|Bob|ADM|J", "BOBBY|Bobby|SEC|N", "ZED|Zed|SEC|J"}, Listed(form))
                ' No user starts with C, so the list starts at the next user, ZED.
                Find(Of TextBox)(form, "txtWLeit").Text = "c"
                Assert.Equal({"ZED|Zed|SEC|J"}, Listed(form))
            End Sub)
    End Sub
#End Region

#Region "New record"
    <Fact>
    Public Sub ANewRecordIsWrittenAndListedFromItsUserOn()
        PutPermissions("ANNA|Anna|SEC|J", "ZED|Zed|SEC|J")
        Run(Sub(form)
                Menu(form, "toolStripMnuNy")
                Fill(form, "BOB", "Bob Builder", "ADM", "N")
                Click(form, "btnAdd")
                Assert.False(PanelShown(form))
                Assert.Equal("Færsla var stofnuð", Status(form))
                ' The list starts at the new user, so ANNA isn't shown, though the file keeps her.
                Assert.Equal({"BOB|Bob Builder|ADM|N", "ZED|Zed|SEC|J"}, Listed(form))
            End Sub)
        Assert.Equal({"ANNA|Anna|SEC|J", "BOB|Bob Builder|ADM|N", "ZED|Zed|SEC|J"}, StoredPermissions())
    End Sub

    <Fact>
    Public Sub AFailedWriteIsReportedAndNothingIsListed()
        PutPermissions("ANNA|Anna|SEC|J", "ZED|Zed|SEC|J")
        Run(Sub(form)
                ' A folder where the file was: the write can't be saved.
                IO.File.Delete(permissions)
                ' WriteXml into a path that is now a folder throws, and the stub's Write then
                ' removes the record it had inserted.
                IO.Directory.CreateDirectory(permissions)
                Dim caption As String = Nothing
                ' A Windows Forms timer ticks only while a message loop runs on this thread, such
                ' as the loop of a modal window opened during Click; each tick keeps a caption and
                ' closes every form except the window.
                Dim closer As New Windows.Forms.Timer() With {.Interval = 100}
                AddHandler closer.Tick, Sub()
                                            For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot form).ToList()
                                                caption = box.Text
                                                box.Close()
                                            Next
                                        End Sub
                closer.Start()
                Menu(form, "toolStripMnuNy")
                Fill(form, "BOB", "Bob", "ADM", "J")
                Click(form, "btnAdd")
                ' Stopped, so the timer can't close a form later in the test.
                closer.Stop()
                Assert.Equal("Villa - Færsla þegar til", caption)
                Assert.True(PanelShown(form))
                Find(Of TextBox)(form, "txtWLeit").Text = "B"
                ' BOB isn't in memory after the failed write, so a list from B starts at ZED.
                Assert.Equal({"ZED|Zed|SEC|J"}, Listed(form))
            End Sub)
    End Sub
#End Region

#Region "Change"
    <Fact>
    Public Sub AChangeRewritesTheUsersRecordOfThatType()
        ' eve is in lower case, as "Ný færsla" lets a user be written.
        PutPermissions("ANNA|Anna|SEC|J", "BOB|Bob|ADM|J", "BOB|Bob|SEC|J", "ZED|Zed|SEC|J", "eve|Eve|SEC|J")
        Run(Sub(form)
                ' Row 2 is BOB's SEC record, since BOB's ADM record sorts before it; only that
                ' record is rewritten.
                SelectRow(form, 2)
                Menu(form, "toolStripMnuBreyta")
                Assert.Equal("SEC", Find(Of TextBox)(form, "TxtwTEGUND").Text)
                Find(Of TextBox)(form, "txtwNAFN").Text = "Robert"
                Find(Of ComboBox)(form, "cboLEYFI").Text = "N"
                Click(form, "btnChange")
                Assert.Equal("Búið að uppfæra færsluna", Status(form))
                Assert.False(PanelShown(form))
                Assert.Equal({"BOB|Bob|ADM|J", "BOB|Robert|SEC|N", "ZED|Zed|SEC|J", "eve|Eve|SEC|J"}, Listed(form))
                ' eve now sits after ZED, since lower-case letters sort after upper-case ones; a
                ' list that shows only eve starts at the user as stored, because starting at EVE
                ' would also show ZED.
                SelectRow(form, 3)
                Menu(form, "toolStripMnuBreyta")
                Find(Of TextBox)(form, "txtwNAFN").Text = "Eva"
                Click(form, "btnChange")
                Assert.Equal({"eve|Eva|SEC|J"}, Listed(form))
            End Sub)
        Assert.Equal({"ANNA|Anna|SEC|J", "BOB|Bob|ADM|J", "BOB|Robert|SEC|N", "ZED|Zed|SEC|J", "eve|Eva|SEC|J"}, StoredPermissions())
    End Sub

    <Fact>
    Public Sub AChangeWhoseTypeMatchesNoRecordWritesNothing()
        PutPermissions("ANNA|Anna|SEC|J", "BOB|Bob|ADM|J")
        Run(Sub(form)
                SelectRow(form, 1)
                Menu(form, "toolStripMnuBreyta")
                Find(Of TextBox)(form, "TxtwTEGUND").Text = "XYZ"
                Find(Of TextBox)(form, "txtwNAFN").Text = "Robert"
                Click(form, "btnChange")
                ' The panel stays open and the file is left as written.
                Assert.True(PanelShown(form))
            End Sub)
        Assert.Equal({"ANNA|Anna|SEC|J", "BOB|Bob|ADM|J"}, StoredPermissions())
    End Sub
#End Region

#Region "Delete"
    <Fact>
    Public Sub DeleteRemovesTheUsersRecordOfThatTypeAndListsFromTheStart()
        PutPermissions("ANNA|Anna|SEC|J", "BOB|Bob|ADM|J", "BOB|Bob|SEC|N", "ZED|Zed|SEC|J")
        Run(Sub(form)
                SelectRow(form, 2)
                Menu(form, "toolStripMnuEyda")
                Click(form, "btnDelete")
                Assert.Equal("Færslu var eytt", Status(form))
                Assert.False(PanelShown(form))
                ' The list starts from the first record again, so ANNA is shown.
                Assert.Equal({"ANNA|Anna|SEC|J", "BOB|Bob|ADM|J", "ZED|Zed|SEC|J"}, Listed(form))
            End Sub)
        Assert.Equal({"ANNA|Anna|SEC|J", "BOB|Bob|ADM|J", "ZED|Zed|SEC|J"}, StoredPermissions())
    End Sub

    <Fact>
    Public Sub DeleteTakesTheUsersFirstRecordOfBlankType()
        ' A blank type pads to blanks, which sort before any letter, so BOB's blank-type record
        ' comes first and row 1 is his ADM record; even so the blank-type record is the one
        ' deleted.
        PutPermissions("BOB|Bob||J", "BOB|Bob|ADM|J")
        Run(Sub(form)
                SelectRow(form, 1)
                Menu(form, "toolStripMnuEyda")
                Click(form, "btnDelete")
            End Sub)
        Assert.Equal({"BOB|Bob|ADM|J"}, StoredPermissions())
    End Sub
#End Region

#Region "Toggle permission"
    <Fact>
    Public Sub ADoubleClickFlipsThePermission()
        ' ZED's type is in lower case, as "Ný færsla" lets it be written.
        PutPermissions("ANNA|Anna|SEC|J", "BOB|Bob|ADM|J", "ZED|Zed|sec|N")
        Run(Sub(form)
                ' Row 1 is BOB's ADM record, and its J becomes N; the list then starts at BOB.
                SelectRow(form, 1)
                Raise(form, "OnDoubleClick", EventArgs.Empty)
                Assert.Equal({"BOB|Bob|ADM|N", "ZED|Zed|sec|N"}, Listed(form))
                ' Row 1 is now ZED, whose permission flips even though his type is lower case.
                SelectRow(form, 1)
                Raise(form, "OnDoubleClick", EventArgs.Empty)
                Assert.Equal({"ZED|Zed|sec|J"}, Listed(form))
            End Sub)
        Assert.Equal({"ANNA|Anna|SEC|J", "BOB|Bob|ADM|N", "ZED|Zed|sec|J"}, StoredPermissions())
    End Sub

    <Fact>
    Public Sub ADoubleClickOnALaterTypeOfTheUserChangesNothing()
        PutPermissions("BOB|Bob|ADM|J", "BOB|Bob|SEC|J")
        Run(Sub(form)
                SelectRow(form, 1)
                ' Row 1 is BOB's SEC record, his second, and the file stays as written.
                Raise(form, "OnDoubleClick", EventArgs.Empty)
            End Sub)
        Assert.Equal({"BOB|Bob|ADM|J", "BOB|Bob|SEC|J"}, StoredPermissions())
    End Sub
#End Region

#Region "Pick a row"
    <Fact>
    Public Sub ClickingARowCopiesItIntoThePanelAndAClickOnTheGridHidesIt()
        PutPermissions("ANNA|Anna|SEC|J", "BOB|Bob|ADM|N")
        Run(Sub(form)
                SelectRow(form, 0)
                Menu(form, "toolStripMnuBreyta")
                SelectRow(form, 1)
                ' Column 0, row 1, left button: the clicked row's fields are copied into the open
                ' panel.
                Raise(form, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(0, 1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
                Assert.Equal("Bob", Find(Of TextBox)(form, "txtwNAFN").Text)
                Assert.Equal("ADM", Find(Of TextBox)(form, "TxtwTEGUND").Text)
                Assert.Equal("N", Find(Of ComboBox)(form, "cboLEYFI").Text)
                ' Five pixels above the grid's bottom edge, below its two rows, so the click hits
                ' no cell.
                Raise(form, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, Grid(form).Height - 5, 0))
                Assert.False(PanelShown(form))
                Assert.Equal("Hægri smella á valda línu = Valmynd", Status(form))
            End Sub)
    End Sub
#End Region

#Region "Exit"
    <Fact>
    Public Sub ExitClosesTheWindow()
        PutPermissions("ANNA|Anna|SEC|J", "BOB|Bob|ADM|N")
        Run(Sub(form)
                Click(form, "btnExit")
                ' Either outcome passes: the window may be disposed or only hidden.
                Assert.True(form.IsDisposed OrElse Not form.Visible)
            End Sub)
    End Sub
#End Region

End Class
