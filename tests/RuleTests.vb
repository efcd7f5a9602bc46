Imports Newtonsoft.Json.Linq
Imports BackendServiceClient

''' <summary>
''' The rules, branches and error paths that the jobs rest on.
''' </summary>
Public Class RuleTests

    ''' <summary>
    ''' The acme row set up before the refresh must survive it as the same object, keeping its
    ''' Status, which was set only on the form's row, while taking the Description edited in the
    ''' service state. Bravo is gone from the rows and charlie is added after acme.
    ''' </summary>
    <Fact>
    Public Sub RefreshReconcilesRowsByIdAndKeepsTheirStatus()
        Harness.Run(Sub(h)
                        h.AddDatabase("acme")
                        h.AddDatabase("bravo")
                        h.Open()
                        Dim acme = h.Row("acme")
                        acme.Status = "checked"
                        h.State(Sub(s)
                                    s("Databases")(0)("Description") = "Acme Ltd"
                                    ' Index 1 is bravo, the second database added, so only acme
                                    ' stays from the first open.
                                    DirectCast(s("Databases"), JArray).RemoveAt(1)
                                End Sub)
                        h.AddDatabase("charlie")
                        h.Answer(DialogResult.OK)
                        Harness.Click(h.Form.lblUpdateAvail)
                        Assert.Equal({"acme", "charlie"}, h.Rows.Select(Function(r) r.DatabaseName))
                        Assert.Same(acme, h.Row("acme"))
                        Assert.Equal("checked", acme.Status)
                        Assert.Equal("Acme Ltd", acme.Description)
                    End Sub)
    End Sub

    ''' <summary>
    ''' Every set raises PropertyChanged, even one that repeats the current value.
    ''' </summary>
    <Fact>
    Public Sub DatabaseExtNotifiesEverySet()
        Dim db As New DatabaseExt
        Dim changed As New List(Of String)
        AddHandler db.PropertyChanged, Sub(sender, e) changed.Add(e.PropertyName)
        db.Status = "x"
        db.TransactionBacklog = 3
        db.ActiveUsers = 2
        ' The same value again still yields a second ActiveUsers event, so the setter does not
        ' compare old and new.
        db.ActiveUsers = 2
        Assert.Equal({"Status", "TransactionBacklog", "ActiveUsers", "ActiveUsers"}, changed)
        ' Read through the base type, the value shows that TransactionBacklog stores into
        ' ServerDatabase's own property.
        Assert.Equal(3, DirectCast(db, ServerDatabase).TransactionBacklog)
    End Sub

    ''' <summary>
    ''' Both refusals must leave no trace: the pane stays hidden, no row is added and the databases
    ''' folder stays empty.
    ''' </summary>
    <Fact>
    Public Sub ServiceRefusalsAreShownAndChangeNothing()
        Harness.Run(Sub(h)
                        Dim file = Path.Combine(h.Home, "x.fdb")
                        IO.File.WriteAllText(file, "")
                        h.Open()
                        ' The running demo task is what makes the first attach come back as busy.
                        h.Call("demotask")
                        h.Pick(file)
                        h.Answer(DialogResult.OK)
                        h.Form.btnAttachDatabase.PerformClick()
                        ' Cancelling and then polling until the task call reports a null Name
                        ' keeps the busy refusal from hiding the licence refusal that follows.
                        h.Call("demotaskcancel")
                        h.WaitFor(Function() h.Call("task").StartsWith("{""Name"":null"))

                        ' An expiry of yesterday makes the licence invalid, which blocks both
                        ' attach and new company.
                        h.State(Sub(s) s("License")("Expires") = Date.Today.AddDays(-1))
                        h.Pick(file)
                        h.Answer(DialogResult.OK)
                        h.Form.btnAttachDatabase.PerformClick()
                        h.Form.fNewCompanyName.Text = "late"
                        h.Answer(DialogResult.OK)
                        h.Form.btnNewCompany.PerformClick()
                        ' Keeping only texts that contain a space leaves the refusal messages, in
                        ' the order they were shown.
                        Assert.Equal({"Busy with Demo Task, try again later", "The licence is not valid: Expired", "The licence is not valid: Expired"}, h.Seen.Where(Function(t) t.Contains(" ")))
                        Assert.False(h.Pane.Visible)
                        Assert.Empty(h.Rows)
                        Assert.Empty(Directory.GetFiles(Path.Combine(h.Data, "databases")))
                    End Sub)
    End Sub

    ''' <summary>
    ''' The new company takes the name of a database that already exists, so the task fails and
    ''' reports that file's full path.
    ''' </summary>
    <Fact>
    Public Sub FailedTaskShowsItsMessage()
        Harness.Run(Sub(h)
                        Dim file = h.AddDatabase("dup")
                        h.Open()
                        h.Answer(DialogResult.OK)
                        h.Form.fNewCompanyName.Text = "dup"
                        h.Form.btnNewCompany.PerformClick()
                        ' The failure shows up after the task runs, so the test polls for it and
                        ' does not assert at once.
                        h.WaitFor(Function() h.Seen.Count = 1)
                        Assert.Equal("Create New Company Database failed: The database file " & file & " exists already", h.Seen(0))
                    End Sub)
    End Sub

    ''' <summary>
    ''' Each State call edits the same state, so the changes add up. The second open is retail and
    ''' not trial, and the third is also expired. The form is opened again after each change.
    ''' </summary>
    <Fact>
    Public Sub LicenceStatesDriveTheLightAndActivateRetail()
        Harness.Run(Sub(h)
                        h.State(Sub(s) s("License")("IsRetailVersion") = True)
                        h.Open()
                        Assert.True(h.Form.btnActivateRetail.Visible AndAlso h.Form.btnActivateRetail.Enabled)

                        h.State(Sub(s) s("License")("IsTrial") = False)
                        h.Open()
                        Assert.True(h.Form.btnActivateRetail.Visible)
                        Assert.False(h.Form.btnActivateRetail.Enabled)
                        Assert.True(h.Form.StopLight1.TrueFalse)

                        h.State(Sub(s) s("License")("Expires") = Date.Today.AddDays(-1))
                        h.Open()
                        Assert.False(h.Form.StopLight1.TrueFalse)
                        Assert.Equal("Expired", h.Form.StatusLabel1.Text)
                    End Sub)
    End Sub

    <Fact>
    Public Sub UpdateDownloadIsRefusedOrAskedFirst()
        Harness.Run(Sub(h)
                        h.Open()
                        h.Answer(DialogResult.No)
                        ' On a non-retail licence, the force-update question is answered No, so
                        ' nothing is downloaded.
                        h.Form.btnDownloadUpdate.PerformClick()

                        h.State(Sub(s) s("License")("IsRetailVersion") = True)
                        h.Open()
                        h.Answer(DialogResult.OK)
                        ' On retail, the retail message is the second text shown, right after the
                        ' first click's question, so this click shows no question. The form stays
                        ' open and the files folder stays empty.
                        h.Form.btnDownloadUpdate.PerformClick()
                        Assert.Equal("No new update detected. Are you sure you want to force an update?", h.Seen(0))
                        Assert.StartsWith("Retail version does not include program updates.", h.Seen(1))
                        Assert.False(h.Form.IsDisposed)
                        Assert.Empty(Directory.GetFiles(Path.Combine(h.Data, "files")))
                    End Sub)
    End Sub
End Class
